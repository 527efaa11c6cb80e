' Stand-in for the source accounting program's COM library Busy2110 (CDataManager, CCompany, CFixedInterface,
' COtherServices): signs in to a source company and reads it from the company's own database files, through
' ADODB under the names the import tool opens. Files mode: <data dir>\<code>\db.BDS (tables Company, Users)
' and <data dir>\<code>\db1<year>.bds (Company, Master1, Tran1, ...); server mode: catalogs Busy<code>_db and
' Busy<code>_db1<year>.
Namespace Busy2110
    <AttributeUsage(AttributeTargets.All)> Friend Class TypeIdentifierAttribute
        Inherits Attribute
        Public Sub New(Optional ByVal Scope As String = "", Optional ByVal Identifier As String = "")
        End Sub
    End Class

    ''' <summary>The company CDataManager signed in to: connection string of its year database.</summary>
    Friend Module OpenCompany
        Friend YearConnStr As String = ""

        Friend Function OpenYear() As ADODB.Connection
            If YearConnStr = "" Then Throw New InvalidOperationException("No company is open")
            OpenYear = New ADODB.Connection
            OpenYear.Open(YearConnStr)
        End Function
    End Module

    Public Class CDataManager
        Private m_CompCode As String = ""

        ''' <summary>The company's database name stem: the code in files mode, Busy&lt;code&gt; on a server.</summary>
        Public ReadOnly Property CompCode As String
            Get
                Return m_CompCode
            End Get
        End Property

        Public Sub OpenCompDataBase(ByVal AppPath As String, ByVal DataDir As String, ByVal CompCode As String, ByVal UserName As String, ByVal Password As String, ByVal FinYr As Integer)
            Dim Folder As String = DataDir & "\" & CompCode & "\"
            If Not IO.File.Exists(Folder & "db.BDS") Then Throw New ApplicationException("Company " & CompCode & " not found in " & DataDir)
            If Not IO.File.Exists(Folder & "db1" & FinYr & ".bds") Then Throw New ApplicationException("Fin. Year " & FinYr & " not found in company " & CompCode)
            SignIn("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Folder & "db.BDS;", UserName, Password)
            m_CompCode = CompCode
            YearConnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Folder & "db1" & FinYr & ".bds;"
        End Sub

        Public Sub OpenCompCSDataBase(ByVal AppPath As String, ByVal Server As BusyDDC2110.udtServerInfo, ByVal CompCode As String, ByVal UserName As String, ByVal Password As String, ByVal FinYr As Integer)
            Dim Cn As New ADODB.Connection, Found As Integer
            Dim ConnStr As String = "Provider=SQLOLEDB.1;Data Source=" & Server.ServerName & ";User ID=" & Server.UserName & ";Password=" & Server.Password & ";Initial Catalog="
            Cn.Open(ConnStr & "master;")
            Dim Rs As ADODB.Recordset = Cn.Execute("Select Name From Sysdatabases")
            Do While Not Rs.EOF
                If LCase(Rs.Fields("Name").Value) = LCase("Busy" & CompCode & "_db") Then Found = Found Or 1
                If LCase(Rs.Fields("Name").Value) = LCase("Busy" & CompCode & "_db1" & FinYr) Then Found = Found Or 2
                Rs.MoveNext()
            Loop
            Cn.Close()
            If (Found And 1) = 0 Then Throw New ApplicationException("Company " & CompCode & " not found on " & Server.ServerName)
            If (Found And 2) = 0 Then Throw New ApplicationException("Fin. Year " & FinYr & " not found in company " & CompCode)
            SignIn(ConnStr & "Busy" & CompCode & "_db;", UserName, Password)
            m_CompCode = "Busy" & CompCode
            YearConnStr = ConnStr & m_CompCode & "_db1" & FinYr & ";"
        End Sub

        Public Sub CloseCompDataBase()
            YearConnStr = ""
        End Sub

        ''' <summary>The user must stand in the company's Users table (name in any case) with this password.</summary>
        Private Sub SignIn(ByVal CompConnStr As String, ByVal UserName As String, ByVal Password As String)
            Dim Cn As New ADODB.Connection, IsValid As Boolean
            CloseCompDataBase()
            Cn.Open(CompConnStr)
            Dim Rs As ADODB.Recordset = Cn.Execute("Select Name, Password From Users")
            Do While Not Rs.EOF
                If LCase(Trim(Rs.Fields("Name").Value)) = LCase(Trim(UserName)) And Rs.Fields("Password").Value & "" = Password Then IsValid = True
                Rs.MoveNext()
            Loop
            Cn.Close()
            If Not IsValid Then Throw New ApplicationException("Invalid user name or password")
        End Sub
    End Class

    ''' <summary>The open company's Company row in its year database.</summary>
    Public Class CCompany
        Implements _CCompany
        Friend Shared ReadOnly Features() As String = {"EnableGST", "ItemLevelMC", "NonPartyBillByBill"}
        Friend ReadOnly Values As New Dictionary(Of String, Object)

        Public Function Load(ByRef p_strError As String, Optional ByRef p_FinYr As Short = 0) As Boolean Implements _CCompany.Load
            Try
                Dim Cn As ADODB.Connection = OpenYear()
                Dim Rs As ADODB.Recordset = Cn.Execute("Select * From Company")
                For Each Name As String In Features.Concat({"FYBegin"})
                    Values(Name) = Rs.Fields(Name).Value
                Next
                Cn.Close()
                Return True
            Catch ex As Exception
                p_strError = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>A yes/no feature of the loaded row; one missing or null is False.</summary>
        Friend Function Feature(ByVal Name As String) As Boolean
            Return Values.ContainsKey(Name) AndAlso Not IsDBNull(Values(Name)) AndAlso CBool(Values(Name))
        End Function

        Public ReadOnly Property ApplicableGSTIndia As Boolean
            Get
                Return Feature("EnableGST")
            End Get
        End Property

        ''' <summary>Start of the open financial year.</summary>
        Public ReadOnly Property curfy As Date
            Get
                If Values.ContainsKey("FYBegin") Then Return CDate(Values("FYBegin"))
            End Get
        End Property
    End Class

    Public Class CFixedInterface
        ''' <summary>The open company's voucher series (its Master1 rows of MasterType P_MasterType) as XML.</summary>
        Public Function GetVchConfigXML(ByVal P_MasterType As Integer) As String
            Dim Cn As ADODB.Connection = OpenYear()
            Dim Rs As ADODB.Recordset = Cn.Execute("Select Code, Name From Master1 Where MasterType=" & CInt(P_MasterType) & " Order By Code")
            Dim Root As New XElement("VchConfig")
            Do While Not Rs.EOF
                Root.Add(New XElement("Series", New XAttribute("Code", Rs.Fields("Code").Value), New XAttribute("Name", Rs.Fields("Name").Value & "")))
                Rs.MoveNext()
            Loop
            Cn.Close()
            Return Root.ToString()
        End Function
    End Class

    ''' <summary>The library's other services; the import tool only hands it to ConfigXML.GetXML.</summary>
    Public Class COtherServices
    End Class
End Namespace
