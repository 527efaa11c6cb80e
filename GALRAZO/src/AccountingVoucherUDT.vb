' Connects the add-on to two databases and sets up a temporary database named after the current
' process. It then loads the account configuration and company details into shared state, and can
' read one stored voucher back as a header plus ordered lines. ActivateAddOn must run before
' LoadCopDupVch, because it opens the connections that C_EQ queries presumably rely on. Errors in
' ActivateAddOn come back as text rather than exceptions, while LoadCopDupVch has no active
' handler while it reads.
Partial Public Class AccountingVoucherUDT

    ''' <summary>
    ''' Filled by ActivateAddOn from C_CI.LoadCompanyInfo, so it stays at its default until
    ''' activation reaches that step.
    ''' </summary>
    Public CompanyInfo As CompanyInfo.udtCompanyInfo
    ''' <summary>
    ''' Returns "Sucess" when every step works, otherwise the error text. A failure while opening
    ''' either connection jumps straight to L2, so the later setup steps are skipped.
    ''' </summary>
    Public Function ActivateAddOn(ByVal ConnString As String, ByVal DbConstring As String) As String
        On Error GoTo L2
        ' In ADODB a State of 1 means the connection is open, so an open connection is closed
        ' first and Open can then reuse it for the new string.
        If KP_DBFY_Conn.State = 1 Then KP_DBFY_Conn.Close()
        KP_DBFY_Conn.Open(ConnString)
        If KP_DB_Conn.State = 1 Then KP_DB_Conn.Close()
        KP_DB_Conn.Open(DbConstring)
        ' From here a cleanup error jumps to L0. The remaining deletions are skipped, but setup
        ' continues and the cleanup error is not reported.
        On Error GoTo L0
        C_CI.DeActiveTempDatase()
        ' The name uses the current process id, so process 4120 deletes Tmp4120.dds in the
        ' application folder.
        IO.File.Delete(My.Application.Info.DirectoryPath & "\" & "Tmp" & Process.GetCurrentProcess.Id & ".dds")
        Dim FileName As String
        ' Removes leftover files matching tmp*.* in the application folder. The first file that
        ' cannot be deleted ends the loop through L0.
        For Each FileName In IO.Directory.GetFiles(My.Application.Info.DirectoryPath, "tmp*.*")
            IO.File.Delete(FileName)
        Next
L0:
        ' Any failure from here on jumps to L2, so the caller gets the error text.
        On Error GoTo -1
        On Error GoTo L2
        ' Uses the same Tmp plus process id name as the file deleted above, so each process gets
        ' its own temporary database.
        C_DB.TmpDatabase("Tmp" & Process.GetCurrentProcess.Id)
        LoadConfiguration()
        CompanyInfo = C_CI.LoadCompanyInfo("")
L1:
        Return "Sucess"
L2:
        Return Err.Description
    End Function
    ''' <summary>
    ''' Stores the loaded account configuration in the shared ConfAcctVij field. The function does
    ''' not assign a return value.
    ''' </summary>
    Public Function LoadConfiguration() As String
        ConfAcctVij = c_config.LoadConfigAccount()
    End Function
    Public Function LoadCopDupVch(ByVal Master_Code As Long) As TranHeaderDetails
        ' Set before querying, so the returned VchCode matches the request even when Tran1 has no
        ' row for it.
        LoadCopDupVch.VchCode = Master_Code
        Dim mrs As ADODB.Recordset
        Dim mrs1 As ADODB.Recordset
        mrs = New ADODB.Recordset
        mrs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        mrs = C_EQ.RunSqlQueryReturn("SELECT * FROM Tran1 where VchCode = " & Master_Code & " ", 1)
        LoadCopDupVch.GstNature = ""
        ' If several header rows match, the last one wins. If none match, the fields keep their
        ' defaults and GstNature stays empty.
        While mrs.EOF = False
            ' Only the currency fields are null-checked. The other columns are assigned directly,
            ' so a null in them raises an error.
            If Not IsDBNull(mrs.Fields("V23").Value) Then LoadCopDupVch.CurrencyCode = mrs.Fields("V23").Value
            If Not IsDBNull(mrs.Fields("V24").Value) Then LoadCopDupVch.CurrencyRate = mrs.Fields("V24").Value
            LoadCopDupVch.AutoVchNo = mrs.Fields("AutoVchNo").Value
            LoadCopDupVch.VchCode = mrs.Fields("VchCode").Value
            LoadCopDupVch.SeriesCode = mrs.Fields("SeriesCode").Value
            LoadCopDupVch.VchType = mrs.Fields("VchType").Value
            LoadCopDupVch.VchDate = mrs.Fields("Dated").Value
            LoadCopDupVch.Vchno = Trim(mrs.Fields("VchNo").Value)
            LoadCopDupVch.GstNature = mrs.Fields("t1").Value
            LoadCopDupVch.T15 = mrs.Fields("t15").Value
            LoadCopDupVch.Narr1 = mrs.Fields("Narration1").Value
            LoadCopDupVch.Narr2 = mrs.Fields("Narration2").Value
            LoadCopDupVch.Amount = mrs.Fields("Amount").Value
            LoadCopDupVch.PDCDate = mrs.Fields("Dated2").Value
            LoadCopDupVch.PDCType = mrs.Fields("v21").Value
            LoadCopDupVch.V15 = mrs.Fields("v15").Value
            mrs.MoveNext()
        End While
        mrs1 = New ADODB.Recordset
        mrs1.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' Ordering by SrNo makes the GridInfo index follow the voucher's line order.
        mrs1 = C_EQ.RunSqlQueryReturn("SELECT *  FROM tran2 where vchcode = " & Master_Code & "  Order By SrNo", 1)
        Dim Cnt As Integer = 0
        While mrs1.EOF = False
            ' Sizing to Cnt + 1 keeps one extra element. After three rows, indices 0 to 2 are
            ' filled and index 3 holds default values. With no rows, GridInfo is never allocated.
            ReDim Preserve LoadCopDupVch.GridInfo(Cnt + 1)
            LoadCopDupVch.GridInfo(Cnt).SeriesCode = mrs1.Fields("SeriesCode").Value
            LoadCopDupVch.GridInfo(Cnt).SrNo = mrs1.Fields("SrNo").Value
            LoadCopDupVch.GridInfo(Cnt).SeriesCode = mrs1.Fields("SeriesCode").Value
            LoadCopDupVch.GridInfo(Cnt).VchType = mrs1.Fields("VchType").Value
            LoadCopDupVch.GridInfo(Cnt).VchDate = mrs1.Fields("Dated").Value
            LoadCopDupVch.GridInfo(Cnt).VchCode = mrs1.Fields("VchCode").Value
            LoadCopDupVch.GridInfo(Cnt).Vchno = mrs1.Fields("Vchno").Value
            LoadCopDupVch.GridInfo(Cnt).Mastercode1 = mrs1.Fields("Mastercode1").Value
            LoadCopDupVch.GridInfo(Cnt).DebitAmt = mrs1.Fields("V1").Value
            LoadCopDupVch.GridInfo(Cnt).CreditAmt = mrs1.Fields("V2").Value
            LoadCopDupVch.GridInfo(Cnt).Amount = mrs1.Fields("V3").Value
            LoadCopDupVch.GridInfo(Cnt).DC_Nature = mrs1.Fields("V5").Value
            LoadCopDupVch.GridInfo(Cnt).Narration = mrs1.Fields("t1").Value
            LoadCopDupVch.GridInfo(Cnt).V6 = mrs1.Fields("V6").Value
            LoadCopDupVch.GridInfo(Cnt).T2 = mrs1.Fields("t2").Value
            LoadCopDupVch.GridInfo(Cnt).T3 = mrs1.Fields("t3").Value
            LoadCopDupVch.GridInfo(Cnt).V4 = mrs1.Fields("V4").Value
            LoadCopDupVch.GridInfo(Cnt).V7 = mrs1.Fields("V7").Value
            LoadCopDupVch.GridInfo(Cnt).V8 = mrs1.Fields("V8").Value
            LoadCopDupVch.GridInfo(Cnt).V9 = mrs1.Fields("V9").Value
            ' Salesman and line currency columns are optional: a null leaves that member at its
            ' default.
            If Not IsDBNull(mrs1.Fields("v84").Value) Then LoadCopDupVch.GridInfo(Cnt).Saleman1 = mrs1.Fields("v84").Value
            If Not IsDBNull(mrs1.Fields("v85").Value) Then LoadCopDupVch.GridInfo(Cnt).Saleman2 = mrs1.Fields("v85").Value
            If Not IsDBNull(mrs1.Fields("v86").Value) Then LoadCopDupVch.GridInfo(Cnt).Saleman3 = mrs1.Fields("v86").Value
            If Not IsDBNull(mrs1.Fields("v87").Value) Then LoadCopDupVch.GridInfo(Cnt).SalemanMode1 = mrs1.Fields("v87").Value
            If Not IsDBNull(mrs1.Fields("v88").Value) Then LoadCopDupVch.GridInfo(Cnt).SalemanMode2 = mrs1.Fields("v88").Value
            If Not IsDBNull(mrs1.Fields("v89").Value) Then LoadCopDupVch.GridInfo(Cnt).SalemanMode3 = mrs1.Fields("v89").Value
            If Not IsDBNull(mrs1.Fields("v90").Value) Then LoadCopDupVch.GridInfo(Cnt).SalemanPer1 = mrs1.Fields("v90").Value
            If Not IsDBNull(mrs1.Fields("v91").Value) Then LoadCopDupVch.GridInfo(Cnt).SalemanPer2 = mrs1.Fields("v91").Value
            If Not IsDBNull(mrs1.Fields("v92").Value) Then LoadCopDupVch.GridInfo(Cnt).SalemanPer3 = mrs1.Fields("v92").Value
            If Not IsDBNull(mrs1.Fields("v93").Value) Then LoadCopDupVch.GridInfo(Cnt).SalemanAmt1 = mrs1.Fields("v93").Value
            If Not IsDBNull(mrs1.Fields("v94").Value) Then LoadCopDupVch.GridInfo(Cnt).SalemanAmt2 = mrs1.Fields("v94").Value
            If Not IsDBNull(mrs1.Fields("v95").Value) Then LoadCopDupVch.GridInfo(Cnt).SalemanAmt3 = mrs1.Fields("v95").Value
            If Not IsDBNull(mrs1.Fields("v96").Value) Then LoadCopDupVch.GridInfo(Cnt).SpcSalemanApplied1 = mrs1.Fields("v96").Value
            If Not IsDBNull(mrs1.Fields("v97").Value) Then LoadCopDupVch.GridInfo(Cnt).SpcSalemanApplied2 = mrs1.Fields("v97").Value
            If Not IsDBNull(mrs1.Fields("v98").Value) Then LoadCopDupVch.GridInfo(Cnt).SpcSalemanApplied3 = mrs1.Fields("v98").Value
            If Not IsDBNull(mrs1.Fields("v107").Value) Then LoadCopDupVch.GridInfo(Cnt).CurrencyCode = mrs1.Fields("v107").Value
            If Not IsDBNull(mrs1.Fields("v108").Value) Then LoadCopDupVch.GridInfo(Cnt).CurrencyRate = mrs1.Fields("v108").Value
            mrs1.MoveNext()
            ' The index advances after each row, so it ends equal to the number of lines read.
            Cnt = Cnt + 1
        End While
        ' The handler is set only after all reads, so any query or field error raised above
        ' reaches the caller.
        On Error GoTo L0
L0:
    End Function
End Class
