' Stand-in for the source program's COM library ConfigXML (ConfigXML.GetXML, reached by CreateObject): the
' company's configuration as XML, one element per feature holding its value (true/false), e.g.
' <CompanyConfig><EnableGST>true</EnableGST><ItemLevelMC>false</ItemLevelMC>
' <NonPartyBillByBill>false</NonPartyBillByBill></CompanyConfig>, as MasterConfig.CheckConfig reads it.
Namespace ConfigXML
    Public Class GetXML
        ''' <summary>g_CC is a loaded Busy2110.CCompany; a feature it could not read is false.</summary>
        Public Function GetCompanyConfig(ByVal g_CC As Busy2110.CCompany, ByVal g_OS As Busy2110.COtherServices) As String
            Dim Root As New XElement("CompanyConfig")
            For Each Name As String In Busy2110.CCompany.Features
                Root.Add(New XElement(Name, g_CC.Feature(Name)))
            Next
            Return Root.ToString()
        End Function
    End Class
End Namespace
