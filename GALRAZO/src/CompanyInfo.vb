' Reads company settings from the CompanyInfo table into a udtCompanyInfo value and manages the
' shared ADO connections and print counters that other code reads. LoadCompanyInfo runs its query
' through C_EQ.RunSqlQueryReturn and copies each non-null column onto the structure, turning
' country and state names into codes through C_MS.MasterName2Code. ActiveDatase opens the main and
' financial-year connections and derives CurrentFinYear from the year path, and
' ActiveMasterSYSDatabase reopens KP_Sys_Conn. The DeActive methods close these same shared
' connections. The print methods only copy their arguments into shared print variables.
Option Explicit On
Imports ADODB
Public Class CompanyInfo

    ''' <summary>
    ''' Members with no column read in LoadCompanyInfo, such as FYBegin_Roman and BooksFrom_Roman,
    ''' keep their defaults: strings stay Nothing, dates the minimum Date, numbers zero and flags
    ''' False.
    ''' </summary>
    Public Structure udtCompanyInfo
        Public Name As String
        Public PrintName As String
        Public ShortName As String
        Public Country As String
        Public State As String
        Public StateCode As Long
        Public CountryCode As Long
        Public FYBegin As Date
        Public BooksFrom As Date
        Public FirstFYDate As Date
        Public FYBegin_Roman As Date
        Public BooksFrom_Roman As Date
        Public NepaliCompany As Boolean
        Public CompanyDateType As String
        Public CurrSymbol As String
        Public CurrString As String
        Public CurrSubString As String
        Public CurrFont As String
        Public CurrChar As String
        Public Add1 As String
        Public Add2 As String
        Public Add3 As String
        Public Add4 As String
        Public CIN As String
        Public PAN As String
        Public TelNo As String
        Public Email As String
        Public Fax As String
        Public EnableGST As Boolean
        Public EnableCess As Boolean
        Public EnableACess As Boolean
        Public GSTIN As String
        Public TIN As String
        Public GSTType As String
        Public CessCaption As String
        Public ACessCaption As String
        Public TypeDealer As String
        Public TaxRate1 As Double
        Public TaxRate2 As Double
        Public EnableTDS As Boolean
        Public EnableTCS As Boolean
        Public EnableTANNo As Boolean
        Public EnableTDSTCS As Boolean
        Public EnableSheCess As Boolean
        Public PayCategry As String
        Public CurrFormat As String
        Public TANNo As String
        Public TDSCircle As String
        Public UTState As Boolean
        Public FYSrNo As Integer
    End Structure

    ''' <summary>
    ''' Returns a default structure when the query yields no rows. When several rows match, each
    ''' later row overwrites the members whose columns are non-null, while null columns keep the
    ''' earlier row's value.
    ''' </summary>
    Public Function LoadCompanyInfo(ByVal LoadDetails As String) As udtCompanyInfo
        Dim SQLQ As String
        Dim RetVal As Long
        Dim m_CompanyInfo As udtCompanyInfo

        Dim rsCompanyInfo = New ADODB.Recordset
        rsCompanyInfo.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' VB string equality treats Nothing and "" alike, so both take this branch and load the
        ' latest financial year.
        If LoadDetails = vbNullString Then
            ' Top 1 ordered by FYBegin descending picks the newest year, and the subquery adds the
            ' earliest FYBegin of the whole table to that row.
            SQLQ = "SELECT top 1 *,(select min(FYBegin) from CompanyInfo as ci) as FirstFyDate FROM CompanyInfo order by FYBegin desc"
        Else
            ' A whitespace-only argument such as "  " also falls back to the newest year rather
            ' than being used as a FyNo.
            If Len(Trim(LoadDetails)) = 0 Then
                SQLQ = "SELECT top 1 *,(select min(FYBegin) from CompanyInfo as ci) as FirstFyDate FROM CompanyInfo order by FYBegin desc"
            Else
                ' Single quotes are doubled so the value stays inside the SQL literal: A'B becomes
                ' 'A''B'.
                SQLQ = "SELECT *,(select min(FYBegin) from CompanyInfo as ci) as FirstFyDate FROM CompanyInfo where FyNo = '" & Replace(LoadDetails, "'", "''") & "'"
            End If
        End If
        rsCompanyInfo = C_EQ.RunSqlQueryReturn(SQLQ, RetVal)

        Do While Not rsCompanyInfo.EOF
            If IsDBNull(rsCompanyInfo.Fields("Name").Value) = False Then m_CompanyInfo.Name = rsCompanyInfo.Fields("Name").Value
            If IsDBNull(rsCompanyInfo.Fields("Country").Value) = False Then m_CompanyInfo.Country = rsCompanyInfo.Fields("Country").Value
            If IsDBNull(rsCompanyInfo.Fields("State").Value) = False Then m_CompanyInfo.State = rsCompanyInfo.Fields("State").Value
            'done to get the state,country code based on name. this change is done to support GST
            If IsDBNull(rsCompanyInfo.Fields("Country").Value) = False Then m_CompanyInfo.CountryCode = C_MS.MasterName2Code(rsCompanyInfo.Fields("Country").Value, MasterType.M_COUNTRY)
            If IsDBNull(rsCompanyInfo.Fields("State").Value) = False Then m_CompanyInfo.StateCode = C_MS.MasterName2Code(rsCompanyInfo.Fields("State").Value, MasterType.M_COUNTRY_STATES)

            If IsDBNull(rsCompanyInfo.Fields("FYBegin").Value) = False Then m_CompanyInfo.FYBegin = rsCompanyInfo.Fields("FYBegin").Value
            If IsDBNull(rsCompanyInfo.Fields("BooksFrom").Value) = False Then m_CompanyInfo.BooksFrom = rsCompanyInfo.Fields("BooksFrom").Value
            If IsDBNull(rsCompanyInfo.Fields("CurrSymbol").Value) = False Then m_CompanyInfo.CurrSymbol = rsCompanyInfo.Fields("CurrSymbol").Value
            If IsDBNull(rsCompanyInfo.Fields("CurrString").Value) = False Then m_CompanyInfo.CurrString = rsCompanyInfo.Fields("CurrString").Value
            If IsDBNull(rsCompanyInfo.Fields("CurrSubString").Value) = False Then m_CompanyInfo.CurrSubString = rsCompanyInfo.Fields("CurrSubString").Value
            If IsDBNull(rsCompanyInfo.Fields("CurrFont").Value) = False Then m_CompanyInfo.CurrFont = rsCompanyInfo.Fields("CurrFont").Value
            If IsDBNull(rsCompanyInfo.Fields("CurrChar").Value) = False Then m_CompanyInfo.CurrChar = rsCompanyInfo.Fields("CurrChar").Value
            If IsDBNull(rsCompanyInfo.Fields("Add1").Value) = False Then m_CompanyInfo.Add1 = rsCompanyInfo.Fields("Add1").Value
            If IsDBNull(rsCompanyInfo.Fields("Add2").Value) = False Then m_CompanyInfo.Add2 = rsCompanyInfo.Fields("Add2").Value
            If IsDBNull(rsCompanyInfo.Fields("Add3").Value) = False Then m_CompanyInfo.Add3 = rsCompanyInfo.Fields("Add3").Value
            If IsDBNull(rsCompanyInfo.Fields("Add4").Value) = False Then m_CompanyInfo.Add4 = rsCompanyInfo.Fields("Add4").Value
            If IsDBNull(rsCompanyInfo.Fields("CIN").Value) = False Then m_CompanyInfo.CIN = rsCompanyInfo.Fields("CIN").Value
            If IsDBNull(rsCompanyInfo.Fields("GSTIN").Value) = False Then m_CompanyInfo.GSTIN = rsCompanyInfo.Fields("GSTIN").Value
            If IsDBNull(rsCompanyInfo.Fields("TIN").Value) = False Then m_CompanyInfo.TIN = rsCompanyInfo.Fields("TIN").Value
            If IsDBNull(rsCompanyInfo.Fields("CessCaption").Value) = False Then m_CompanyInfo.CessCaption = rsCompanyInfo.Fields("CessCaption").Value
            If IsDBNull(rsCompanyInfo.Fields("ACessCaption").Value) = False Then m_CompanyInfo.ACessCaption = rsCompanyInfo.Fields("ACessCaption").Value
            If IsDBNull(rsCompanyInfo.Fields("PrintName").Value) = False Then m_CompanyInfo.PrintName = rsCompanyInfo.Fields("PrintName").Value
            If IsDBNull(rsCompanyInfo.Fields("ShortName").Value) = False Then m_CompanyInfo.ShortName = rsCompanyInfo.Fields("ShortName").Value
            If IsDBNull(rsCompanyInfo.Fields("PAN").Value) = False Then m_CompanyInfo.PAN = rsCompanyInfo.Fields("PAN").Value
            If IsDBNull(rsCompanyInfo.Fields("TelNo").Value) = False Then m_CompanyInfo.TelNo = rsCompanyInfo.Fields("TelNo").Value
            If IsDBNull(rsCompanyInfo.Fields("Fax").Value) = False Then m_CompanyInfo.Fax = rsCompanyInfo.Fields("Fax").Value
            If IsDBNull(rsCompanyInfo.Fields("Email").Value) = False Then m_CompanyInfo.Email = rsCompanyInfo.Fields("Email").Value
            If IsDBNull(rsCompanyInfo.Fields("EnableGST").Value) = False Then m_CompanyInfo.EnableGST = rsCompanyInfo.Fields("EnableGST").Value

            If IsDBNull(rsCompanyInfo.Fields("EnableCess").Value) = False Then m_CompanyInfo.EnableCess = rsCompanyInfo.Fields("EnableCess").Value
            If IsDBNull(rsCompanyInfo.Fields("EnableACess").Value) = False Then m_CompanyInfo.EnableACess = rsCompanyInfo.Fields("EnableACess").Value
            If IsDBNull(rsCompanyInfo.Fields("GSTType").Value) = False Then m_CompanyInfo.GSTType = rsCompanyInfo.Fields("GSTType").Value
            If IsDBNull(rsCompanyInfo.Fields("TypeDealer").Value) = False Then m_CompanyInfo.TypeDealer = rsCompanyInfo.Fields("TypeDealer").Value
            If IsDBNull(rsCompanyInfo.Fields("TaxRate1").Value) = False Then m_CompanyInfo.TaxRate1 = rsCompanyInfo.Fields("TaxRate1").Value
            If IsDBNull(rsCompanyInfo.Fields("TaxRate2").Value) = False Then m_CompanyInfo.TaxRate2 = rsCompanyInfo.Fields("TaxRate2").Value
            If IsDBNull(rsCompanyInfo.Fields("EnableTDS").Value) = False Then m_CompanyInfo.EnableTDS = rsCompanyInfo.Fields("EnableTDS").Value
            If IsDBNull(rsCompanyInfo.Fields("EnableTCS").Value) = False Then m_CompanyInfo.EnableTCS = rsCompanyInfo.Fields("EnableTCS").Value
            If IsDBNull(rsCompanyInfo.Fields("EnableTANNo").Value) = False Then m_CompanyInfo.EnableTANNo = rsCompanyInfo.Fields("EnableTANNo").Value
            ' Column names here differ from the member names (EnableTTDSTCS, EnableSHE,
            ' PayCategory), so renaming a member must leave these column strings as they are.
            If IsDBNull(rsCompanyInfo.Fields("EnableTTDSTCS").Value) = False Then m_CompanyInfo.EnableTDSTCS = rsCompanyInfo.Fields("EnableTTDSTCS").Value
            If IsDBNull(rsCompanyInfo.Fields("EnableSHE").Value) = False Then m_CompanyInfo.EnableSheCess = rsCompanyInfo.Fields("EnableSHE").Value
            If IsDBNull(rsCompanyInfo.Fields("PayCategory").Value) = False Then m_CompanyInfo.PayCategry = rsCompanyInfo.Fields("PayCategory").Value
            If IsDBNull(rsCompanyInfo.Fields("CurrFormat").Value) = False Then m_CompanyInfo.CurrFormat = rsCompanyInfo.Fields("CurrFormat").Value
            If IsDBNull(rsCompanyInfo.Fields("TANNo").Value) = False Then m_CompanyInfo.TANNo = rsCompanyInfo.Fields("TANNo").Value
            If IsDBNull(rsCompanyInfo.Fields("TDSCircle").Value) = False Then m_CompanyInfo.TDSCircle = rsCompanyInfo.Fields("TDSCircle").Value
            If IsDBNull(rsCompanyInfo.Fields("UTState").Value) = False Then m_CompanyInfo.UTState = rsCompanyInfo.Fields("UTState").Value

            If IsDBNull(rsCompanyInfo.Fields("FyNo").Value) = False Then LoadDetails = rsCompanyInfo.Fields("FyNo").Value
            If IsDBNull(rsCompanyInfo.Fields("DateType").Value) = False Then m_CompanyInfo.CompanyDateType = rsCompanyInfo.Fields("DateType").Value


            ' The comparison is exact and case-sensitive under the default binary compare, so
            ' "nepal" leaves NepaliCompany False.
            If m_CompanyInfo.Country = "Nepal" Then
                m_CompanyInfo.NepaliCompany = True
            End If
            ' Reset to 1 before each row so a null srno yields 1 rather than the previous row's
            ' number.
            m_CompanyInfo.FYSrNo = 1
            If IsDBNull(rsCompanyInfo.Fields("srno").Value) = False Then m_CompanyInfo.FYSrNo = rsCompanyInfo.Fields("srno").Value
            ' The subquery returns the same earliest FYBegin on every row, so this value does not
            ' depend on which row is read.
            If IsDBNull(rsCompanyInfo.Fields("FirstFyDate").Value) = False Then m_CompanyInfo.FirstFYDate = rsCompanyInfo.Fields("FirstFyDate").Value
            rsCompanyInfo.MoveNext()

        Loop

        On Error GoTo ErrHandle
ErrHandle:
        Return m_CompanyInfo

    End Function

    ''' <summary>
    ''' Copies srno into PrintCopyNumber and mastercode into PrintFormatCode; no return value is
    ''' assigned, so callers get Nothing.
    ''' </summary>
    Public Function SetPrintFormatCode(ByRef mastercode As Long, ByRef srno As Long)

        On Error GoTo ErrHandle

        PrintCopyNumber = srno
        PrintFormatCode = mastercode

ErrHandle:
    End Function

    ''' <summary>
    ''' Points KP_Sys_Conn at a new connection string and reports True on success or False on any
    ''' error, without showing a message.
    ''' </summary>
    Public Function ActiveMasterSYSDatabase(ByRef CurrentDBPath As String) As Boolean

        On Error GoTo ErrHandle

        ActiveMasterSYSDatabase = False
        ' State 1 means open; ADO rejects a ConnectionString change on an open connection, so it
        ' has to be closed first.
        If KP_Sys_Conn.State = 1 Then
            KP_Sys_Conn.Close()
        End If

        KP_Sys_Conn.ConnectionString = CurrentDBPath
        KP_Sys_Conn.Open()

        ActiveMasterSYSDatabase = True
        Exit Function
ErrHandle:
        ActiveMasterSYSDatabase = False

    End Function

    ''' <summary>
    ''' Echoes the copy number back and keeps it in PrintCopyNumber; called with no argument it
    ''' stores 0.
    ''' </summary>
    Public Function CurrentPrintCopyNumber(Optional ByRef CopyNumber As Integer = 0) As Integer
        CurrentPrintCopyNumber = CopyNumber
        PrintCopyNumber = CopyNumber


    End Function

    ''' <summary>
    ''' Echoes the page number and keeps it in PrintCurrentPageNumber; the default stores 0.
    ''' </summary>
    Public Function CurrentPageNumber(Optional ByRef PageNumber As Integer = 0) As Integer
        CurrentPageNumber = PageNumber
        PrintCurrentPageNumber = PageNumber


    End Function

    ''' <summary>
    ''' There is no error handler, so a non-numeric string or one outside the Integer range raises
    ''' to the caller before PrintPageNo is set.
    ''' </summary>
    Public Function CurrentPrintPageNumber(ByRef PageNumber As String) As Integer
        CurrentPrintPageNumber = CInt(PageNumber)
        PrintPageNo = CLng(PageNumber)

    End Function

    ''' <summary>
    ''' Same conversion as CurrentPrintPageNumber; the total is kept as a Long in PrintTotalPages.
    ''' </summary>
    Public Function PrintTotalPagestoPrint(ByRef PageNumber As String) As Integer
        PrintTotalPagestoPrint = CInt(PageNumber)
        PrintTotalPages = CLng(PageNumber)

    End Function


    ''' <summary>
    ''' Builds and opens both shared connections, sets CurrentFinYear from the year path and sets
    ''' client cursors on the shared recordsets. Any error shows a message box and returns False.
    ''' </summary>
    Public Function ActiveDatase(ByRef CurrentDBPath As String, ByRef CurrentDBFYPath As String, Optional ByRef KPModel As String = "Acc_Model") As Boolean

        On Error GoTo ErrHandle

        ActiveDatase = False

        Dim MdlModel As String
        Dim KP_DB_ConnGuid As New Guid("00000514-0000-0010-8000-00AA006D2EA4")
        ' The class of that CLSID, ADODB.Connection, made directly: Mono creates no COM class by CLSID.
        KP_DB_Conn = New ADODB.Connection

        Dim KP_DBFY_ConnGuid As New Guid("00000514-0000-0010-8000-00AA006D2EA4")
        KP_DBFY_Conn = New ADODB.Connection

        If KP_DB_Conn.State = 1 Then
            KP_DB_Conn.Close()
        End If

        If KP_DBFY_Conn.State = 1 Then
            KP_DBFY_Conn.Close()
        End If

        ' KP_Model records the argument, but the year format below is chosen by the registry
        ' value, not by KPModel.
        KP_Model = KPModel

        ' A missing value gives Nothing, which does not equal "Acc_Model" and so takes the second
        ' year format.
        MdlModel = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "StringModel", Nothing))
        KP_DB_Conn.ConnectionString = CurrentDBPath
        ' ADO reads ConnectionTimeout in seconds.
        KP_DB_Conn.ConnectionTimeout = 100000
        KP_DB_Conn.Open()

        KP_DBFY_Conn.ConnectionString = CurrentDBFYPath
        KP_DBFY_Conn.ConnectionTimeout = 100000
        KP_DBFY_Conn.Open()
        If MdlModel = "Acc_Model" Then
            ' Takes the first four of the last eight characters as the start year: a path ending
            ' "2023xxxx" gives "2023", then "23" + 1 = 24, giving "2023-24" because + binds
            ' tighter than &.
            CurrentFinYear = Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(CurrentDBFYPath, 8), 4) & "-" & Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(CurrentDBFYPath, 8), 4), 2) + 1
        Else
            ' Takes the last four characters as the start year: a path ending "2023" gives "2023-"
            ' & (23 + 1) = "2023-24".
            CurrentFinYear = Microsoft.VisualBasic.Right(CurrentDBFYPath, 4) & "-" & Val(Microsoft.VisualBasic.Right(CurrentDBFYPath, 2)) + 1
        End If
        KP_DBFY_Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        KP_Format_Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        KP_DB_Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        KP_Sys_Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ActiveDatase = True
        Exit Function
ErrHandle:
        ActiveDatase = False
        MsgBox(Err.Description, , "ACTIVATE DATA SOURCE ERROR")

    End Function

    ''' <summary>
    ''' Only stores the two strings in SqlDBConString and SqlDBFYConString; KPModel is not used and,
    ''' with no value assigned, the result is False.
    ''' </summary>
    Public Function Sql_ConnectionString(ByRef CurrentDBPath As String, ByRef CurrentDBFYPath As String, Optional ByRef KPModel As String = "Acc_Model") As Boolean
        SqlDBConString = CurrentDBPath
        SqlDBFYConString = CurrentDBFYPath

    End Function

    ''' <summary>
    ''' On Error jumps straight to ErrHandle, so once a Close fails the closes after it are skipped
    ''' and the result is False.
    ''' </summary>
    Public Function DeActiveDatase() As Boolean

        On Error GoTo ErrHandle

        DeActiveDatase = False

        If KP_DB_Conn.State = 1 Then
            KP_DB_Conn.Close()
        End If

        If KP_DBFY_Conn.State = 1 Then
            KP_DBFY_Conn.Close()
        End If

        If KP_DB_TmpLicenseConn.State = 1 Then
            KP_DB_TmpLicenseConn.Close()
        End If

        If KP_DB_TmpConn.State = 1 Then
            KP_DB_TmpConn.Close()
        End If

        DeActiveDatase = True
        Exit Function
ErrHandle:
        DeActiveDatase = False

    End Function

    ''' <summary>
    ''' Closes only KP_DB_TmpConn, leaving the main, year and license connections open.
    ''' </summary>
    Public Function DeActiveTempDatase() As Boolean

        On Error GoTo ErrHandle

        DeActiveTempDatase = False

        If KP_DB_TmpConn.State = 1 Then
            KP_DB_TmpConn.Close()
        End If

        DeActiveTempDatase = True
        Exit Function

ErrHandle:
        DeActiveTempDatase = False
    End Function
    ''' <summary>
    ''' Closes only KP_DB_TmpLicenseConn and returns False if that close raises.
    ''' </summary>
    Public Function DeActiveTemLicence() As Boolean

        On Error GoTo ErrHandle

        DeActiveTemLicence = False

        If KP_DB_TmpLicenseConn.State = 1 Then
            KP_DB_TmpLicenseConn.Close()
        End If

        DeActiveTemLicence = True
        Exit Function

ErrHandle:
        DeActiveTemLicence = False

    End Function

End Class
