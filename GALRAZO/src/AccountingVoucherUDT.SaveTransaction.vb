' Saves one accounting voucher as SQL text run through RunSqlQueryExecute and RunSqlQueryReturn,
' in a fixed order. The header comes first, in a retry loop that confirms its row by reading it
' back with this process's id, because every later statement is keyed on the VchCode that loop
' settles. Tran2 lines, an optional checklist row and an optional commission voucher linked back
' through V15 and V16 follow. Then each side table is cleared for the code and refilled from its
' array in Tran_HeadDetails. SaveAfterVchcode keeps the settled code on the instance, and every
' array loop stops at UBound - 1.
Imports ADODB
Partial Public Class AccountingVoucherUDT
    ''' <summary>
    ''' Saves a whole voucher: the header in Tran1, the lines in Tran2, then each side table. Every
    ''' side table is cleared for this VchCode and rewritten, so the same call serves a new voucher
    ''' (VchCode 0) and an edit (VchCode set). MasterType replaces whatever VchType the caller put
    ''' in Tran_HeadDetails. Returns True once the header row is confirmed, False when its insert
    ''' fails ten times; the results of later statements are not inspected.
    ''' </summary>
    Public Function SaveAllTransaction(Tran_HeadDetails As TranHeaderDetails, ByVal MasterType As Long, ByVal CurrentUser As String, Optional ByRef BooksFrom_Roman As Date = Nothing) As Boolean
        ' Holds the code drawn on the new-voucher path and stays 0 on the edit path; the header
        ' loop reads it to tell a retry after a drawn code from a first pass.
        Dim RVchCode As Long
        Dim cnt As Integer
        Dim ErrChk As Integer
        Dim str1 As String
        Dim StrSQL As String
        Dim maxref As Long
        ' ConfUserControl, loaded for CurrentUser here, is what the checklist step reads further
        ' down; both loads run before anything is written.
        Me.CompanyInfo = C_CI.LoadCompanyInfo("")
        ConfUserControl = C_User.loadUserControlSetting(CurrentUser)
        ' Every statement below takes VchType from Tran_HeadDetails, so this one assignment sets
        ' the type on the header, each Tran2 line, the checklist row and every side-table row.
        Tran_HeadDetails.VchType = MasterType
        Dim i As Integer
        Dim j As Integer
        Dim OldVchcode As Long
        ' TDSMax and TCSMax stay 0 unless the max-refcode queries further down return a row.
        Dim TDSMax As Integer
        Dim TCSMax As Integer
        Dim Master1Code As Long
        Dim DrCr As Long
        ' 0 marks a voucher whose code was drawn in this call. The edit path stores the incoming
        ' code here, and the checklist step writes Method 2 instead of 1 when it is non-zero.
        OldVchcode = 0
        Dim vchSet1 As MasterService.udtVchSetting
        ' Running total of the salesman amounts actually posted in a commission branch; it becomes
        ' the Amount of the commission header and decides whether that header is written at all.
        Dim BdrAmt As Double
        ' Used as the SrNo counter for the Tran2 rows of the commission voucher in the MasterType
        ' 14 branch, starting at 1 and rising by one per row written.
        Dim masterCode As Integer
        Dim rRS As Recordset
        ' SrNo counter for the commission rows in the MasterType 19 branch, doing what masterCode
        ' does in the MasterType 14 branch.
        Dim RowCnt As Integer
        ' Holds the read-back of the header row; each pass closes the previous recordset before
        ' RunSqlQueryReturn hands back a new one.
        Dim Rvch_Rst As New Recordset
        Rvch_Rst.CursorLocation = CursorLocationEnum.adUseClient
        cnt = 0
        ' Header insert loop. It exits only when the read-back below finds the row with this
        ' VchCode and this process's id. A failed insert or a missing row goes round again; after
        ' ten failed inserts the save ends with False.
        Do While True
            ' RVchCode is set only on the new-code path, so a positive value here means an earlier
            ' pass drew a code that did not end in a confirmed row. Clearing VchCode sends this
            ' pass into the new-code branch, which draws a fresh code. On the edit path RVchCode
            ' stays 0, so each retry repeats the delete and reinsert under the same code.
            If RVchCode > 0 Then
                Tran_HeadDetails.VchCode = 0
            End If
            ' A caller-supplied non-zero code takes the edit branch; a code is drawn here when the
            ' caller passed 0 or a drawn code has to be replaced.
            If Tran_HeadDetails.VchCode = 0 Then
                '---Get code from Master1 table---
                RVchCode = TranMaxCode()
                OldVchcode = 0
                ' From here on the drawn code is the voucher's code for the header, the lines and
                ' every side table.
                Tran_HeadDetails.VchCode = RVchCode
                '---Get vch no-----------
                If C_MS.GetVchNo_Type(Tran_HeadDetails.SeriesCode) = 0 Then
                    ' The voucher date is passed as a dd.MM.yyyy string, and BooksFrom_Roman fills
                    ' both of the last two argument slots.
                    vchSet1 = C_MS.GetVchNumber(Tran_HeadDetails.SeriesCode, Tran_HeadDetails.VchDate.ToString("dd.MM.yyyy"), "", BooksFrom_Roman, BooksFrom_Roman)
                    ' PadLeft right-aligns the number in a 20-character field: a VchNo of 15 is
                    ' stored as eighteen spaces followed by 15. A number of 20 or more characters
                    ' is left as it is, since PadLeft never shortens.
                    Tran_HeadDetails.Vchno = vchSet1.VchNo.PadLeft(20, " "c)
                    ' This AutoVchNo goes into the header and is later copied onto a commission
                    ' header as well.
                    Tran_HeadDetails.AutoVchNo = vchSet1.AutoVchNo
                End If
                ' Unlike the edit statement below, this column list also sets VchWiseMC, which
                ' receives the text True produced by concatenating the Boolean. Values are spliced
                ' in column order, so any column added here needs its value at the same place in
                ' the VALUES part.
                StrSQL = " INSERT INTO Tran1 ([SeriesCode],[Dated],[Dated2],[VchCode],[AutoVchNo],VchType,VchNo," & _
                        "[Narration1],[Narration2],[Amount],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V10],[V11]," & _
                        "[V12],[V13],[V14] ,[V15],[V16] ,[V17] ,[V18] ,[V19] ,[V20],[V21],[V23],[V24],[T1] ,[T2] ,[T3] ,[T4] ,[T5],[T15] ,[VchWiseMC],VchID,NepaliDate,NepaliFY)" & _
                        " VALUES  ("
                ' Narr1 and Narr2 are escaped with String.Replace on this path, so both must be
                ' non-Nothing or the call throws before any SQL runs. Every text value has its
                ' single quotes doubled to stay inside its SQL literal: it's becomes it''s.
                StrSQL = StrSQL & " " & Tran_HeadDetails.SeriesCode & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & C_MS.getLongDate(Tran_HeadDetails.PDCDate) & "," & _
                               Tran_HeadDetails.VchCode & "," & Tran_HeadDetails.AutoVchNo & "," & Tran_HeadDetails.VchType & ",'" & Replace(Tran_HeadDetails.Vchno, "'", "''") & _
                               "','" & Tran_HeadDetails.Narr1.Replace("'", "''") & "','" & Tran_HeadDetails.Narr2.Replace("'", "''") & "'," & Tran_HeadDetails.Amount & ""
                StrSQL = StrSQL & " ," & Tran_HeadDetails.V1 & "," & Tran_HeadDetails.V2 & "," & Tran_HeadDetails.V3 & "," & Tran_HeadDetails.V4 & "," & Tran_HeadDetails.V5 & "," & _
                         Tran_HeadDetails.V6 & "," & Tran_HeadDetails.V7 & "," & Tran_HeadDetails.V8 & "," & Tran_HeadDetails.V9 & "," & _
                         Tran_HeadDetails.V10 & " "
                StrSQL = StrSQL & " ," & Tran_HeadDetails.V11 & "," & Tran_HeadDetails.V12 & "," & Tran_HeadDetails.V13 & "," & Tran_HeadDetails.V14 & "," & Tran_HeadDetails.V15 & "," & _
                         Tran_HeadDetails.V16 & "," & Tran_HeadDetails.V17 & "," & Tran_HeadDetails.V18 & "," & Tran_HeadDetails.V19 & "," & Tran_HeadDetails.V20 & " "
                ' PDCType, CurrencyCode and CurrencyRate land in V21, V23 and V24; V22 is not in
                ' the column list.
                StrSQL = StrSQL & " ," & Tran_HeadDetails.PDCType & " ," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & " "
                ' VchID receives this process's id, which the read-back after the insert also
                ' matches on, so a row with this code written by another process does not count as
                ' this save's header.
                StrSQL = StrSQL & " ,'" & Replace(Tran_HeadDetails.T1, "'", "''") & "','" & Replace(Tran_HeadDetails.T2, "'", "''") & "','" & Replace(Tran_HeadDetails.T3, "'", "''") & "','" & Replace(Tran_HeadDetails.T4, "'", "''") & "','" & Replace(Tran_HeadDetails.T5, "'", "''") & "','" & Replace(Tran_HeadDetails.T15, "'", "''") & "' , " & True & "," & Val(Process.GetCurrentProcess.Id) & ",'" & Replace(Tran_HeadDetails.NepaliDate, "'", "''") & "','" & Replace(Tran_HeadDetails.NepaliFY, "'", "''") & "'"
                StrSQL = StrSQL & " )"
            Else
                ' Edit path: the existing header is deleted and reinserted under the same code.
                ' This runs on every pass, so after a False return the voucher's old Tran1 row is
                ' gone while its Tran2 and side-table rows have not been touched.
                OldVchcode = Tran_HeadDetails.VchCode
                Call C_EQ.RunSqlQueryExecute("delete from Tran1 where Vchcode = " & Tran_HeadDetails.VchCode, 1, 0, "")
                ' Same columns as the new-voucher insert minus VchWiseMC, so an edit does not set
                ' that column.
                StrSQL = " INSERT INTO Tran1 ([SeriesCode],[Dated],[Dated2],[VchCode],[AutoVchNo],VchType,VchNo," & _
                        "[Narration1],[Narration2],[Amount],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V10],[V11]," & _
                        "[V12],[V13],[V14] ,[V15],[V16] ,[V17] ,[V18] ,[V19] ,[V20],[V21],[V23],[V24],[T1] ,[T2] ,[T3] ,[T4] ,[T5],[T15] ,VchID,NepaliDate,NepaliFY)" & _
                        " VALUES  ("
                ' Same values in the same order as the new-voucher statement apart from the
                ' missing VchWiseMC value; here the VchNo, narrations and Nepali fields are
                ' escaped with the Replace function.
                StrSQL = StrSQL & " " & Tran_HeadDetails.SeriesCode & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & C_MS.getLongDate(Tran_HeadDetails.PDCDate) & "," & _
                               Tran_HeadDetails.VchCode & "," & Tran_HeadDetails.AutoVchNo & "," & Tran_HeadDetails.VchType & ",'" & Replace(Tran_HeadDetails.Vchno, "'", "''") & _
                               "','" & Replace(Tran_HeadDetails.Narr1, "'", "''") & "','" & Replace(Tran_HeadDetails.Narr2, "'", "''") & "'," & Tran_HeadDetails.Amount & ""
                StrSQL = StrSQL & " ," & Tran_HeadDetails.V1 & "," & Tran_HeadDetails.V2 & "," & Tran_HeadDetails.V3 & "," & Tran_HeadDetails.V4 & "," & Tran_HeadDetails.V5 & "," & _
                         Tran_HeadDetails.V6 & "," & Tran_HeadDetails.V7 & "," & Tran_HeadDetails.V8 & "," & Tran_HeadDetails.V9 & "," & _
                         Tran_HeadDetails.V10 & " "
                StrSQL = StrSQL & " ," & Tran_HeadDetails.V11 & "," & Tran_HeadDetails.V12 & "," & Tran_HeadDetails.V13 & "," & Tran_HeadDetails.V14 & "," & Tran_HeadDetails.V15 & "," & _
                         Tran_HeadDetails.V16 & "," & Tran_HeadDetails.V17 & "," & Tran_HeadDetails.V18 & "," & Tran_HeadDetails.V19 & "," & Tran_HeadDetails.V20 & " "
                StrSQL = StrSQL & " ," & Tran_HeadDetails.PDCType & " ," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & " "
                StrSQL = StrSQL & " ,'" & Replace(Tran_HeadDetails.T1, "'", "''") & "','" & Replace(Tran_HeadDetails.T2, "'", "''") & "','" & Replace(Tran_HeadDetails.T3, "'", "''") & "','" & Replace(Tran_HeadDetails.T4, "'", "''") & "','" & Replace(Tran_HeadDetails.T5, "'", "''") & "','" & Replace(Tran_HeadDetails.T15, "'", "''") & "'," & Val(Process.GetCurrentProcess.Id) & ",'" & Replace(Tran_HeadDetails.NepaliDate, "'", "''") & "','" & Replace(Tran_HeadDetails.NepaliFY, "'", "''") & "'"
                StrSQL = StrSQL & " )"
            End If
            ' Reset before each attempt so a value left from an earlier pass is not read as this
            ' attempt's result.
            ErrChk = 0
            ' A non-zero ErrChk after the call is taken as a failed insert, and the loop starts
            ' over, so a code taken by another save meanwhile is drawn afresh; cnt counts the
            ' failures.
            C_EQ.RunSqlQueryExecute(StrSQL, 1, ErrChk, "")
            If ErrChk <> 0 Then
                cnt = cnt + 1
                ' The tenth failure ends the save before SaveAfterVchcode is set and before any
                ' Tran2 or side-table statement runs.
                If cnt >= 10 Then Return False
                Continue Do
            End If
            ' State 1 is adStateOpen; a recordset still open from an earlier pass is closed before
            ' the variable is pointed at a new one.
            If Rvch_Rst.State = 1 Then
                Rvch_Rst.Close()
            End If

            ' Both conditions must match: the code and the VchID written by this process. With
            ' VchCode 500 and process id 4120 the query reads Select vchcode from Tran1 where
            ' Vchcode = 500 and VchID = 4120.
            Rvch_Rst = C_EQ.RunSqlQueryReturn("Select vchcode from Tran1 where Vchcode = " & Tran_HeadDetails.VchCode & " and VchID = " & Val(Process.GetCurrentProcess.Id) & "", 1)
            ' An empty result skips both branches and reaches Loop, so another pass starts: on the
            ' new-code path it draws another code, on the edit path it deletes and reinserts
            ' again. This case does not add to cnt.
            If Rvch_Rst.RecordCount > 0 Then
                ' A row whose vchcode comes back as DBNull is treated as not found and starts
                ' another pass.
                If IsDBNull(Rvch_Rst.Fields("vchcode").Value) = True Then
                    Continue Do
                End If
                ' Apart from the False return, this is the only way out of the loop; the VchCode
                ' is final from here on.
                Exit Do
            End If

        Loop

        ' For a new voucher this is the code drawn inside the loop, which the caller's
        ' Tran_HeadDetails did not carry in.
        SaveAfterVchcode = Tran_HeadDetails.VchCode

        ' Lines are replaced wholesale: all Tran2 rows for the code are removed before the grid is
        ' rewritten, so a line dropped from the grid disappears from the table.
        Call C_EQ.RunSqlQueryExecute("delete from Tran2 where Vchcode = " & Tran_HeadDetails.VchCode, 1, 0, "")

        If Not IsNothing(Tran_HeadDetails.GridInfo) Then
            i = 0
            ' With UBound 5 the loop writes indexes 0 to 4. It also stops at the first row whose
            ' Mastercode1 is 0, so any rows after a blank one are not saved.
            While i <= UBound(Tran_HeadDetails.GridInfo) - 1
                If Tran_HeadDetails.GridInfo(i).Mastercode1 = 0 Then Exit While
                StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[Narration1]," & _
                       "[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V10],[V11],[V12],[V13],[V14] ,[V15],[V16] ,[V17] ,[V18] ,[V19] ,[V20] ,[V21],[V22],[v84],[v85],[v86],[v87],[v88],[v89],[v90],[v91],[v92],[v93],[v94],[v95],[v96],[V97],[V98],[v107],[v108],[T1] ,[T2] ,[T3] ,[T4] ,[T5],[ClrVch],[ClrDated],NepaliDate,NepaliFY)" & _
                       " VALUES  ("
                ' SeriesCode, VchDate, VchType, TranType, VchCode and VchNo come from the header
                ' for every line; only SrNo, the two master codes and the narration come from the
                ' grid row.
                StrSQL = StrSQL & " " & Tran_HeadDetails.SeriesCode & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & Tran_HeadDetails.VchType & "," & Tran_HeadDetails.TranType & "," & Tran_HeadDetails.VchCode & "," & Tran_HeadDetails.GridInfo(i).SrNo & ",'" & Replace(Tran_HeadDetails.Vchno, "'", "''") & "'," & Tran_HeadDetails.GridInfo(i).Mastercode1 & " ," & Tran_HeadDetails.GridInfo(i).Mastercode2 & ",'" & Replace(Tran_HeadDetails.GridInfo(i).Narration, "'", "''") & "' "
                StrSQL = StrSQL & " ," & Tran_HeadDetails.GridInfo(i).V1 & "," & Tran_HeadDetails.GridInfo(i).V2 & "," & Tran_HeadDetails.GridInfo(i).V3 & "," & Tran_HeadDetails.GridInfo(i).V4 & "," & Tran_HeadDetails.GridInfo(i).V5 & "," & Tran_HeadDetails.GridInfo(i).V6 & "," & Tran_HeadDetails.GridInfo(i).V7 & "," & Tran_HeadDetails.GridInfo(i).V8 & "," & Tran_HeadDetails.GridInfo(i).V9 & "," & Tran_HeadDetails.GridInfo(i).V10 & " "
                StrSQL = StrSQL & " ," & Tran_HeadDetails.GridInfo(i).V11 & "," & Tran_HeadDetails.GridInfo(i).V12 & "," & Tran_HeadDetails.GridInfo(i).V13 & "," & Tran_HeadDetails.GridInfo(i).V14 & "," & Tran_HeadDetails.GridInfo(i).V15 & "," & Tran_HeadDetails.GridInfo(i).V16 & "," & Tran_HeadDetails.GridInfo(i).V17 & "," & Tran_HeadDetails.GridInfo(i).V18 & "," & Tran_HeadDetails.GridInfo(i).V19 & "," & Tran_HeadDetails.GridInfo(i).V20 & "," & Tran_HeadDetails.GridInfo(i).V21 & "," & Tran_HeadDetails.GridInfo(i).V22 & " "
                ' These fifteen values fill v84 to V98 in order: Saleman1-3 in v84-v86,
                ' SalemanMode1-3 in v87-v89, SalemanPer1-3 in v90-v92, SalemanAmt1-3 in v93-v95
                ' and SpcSalemanApplied1-3 in v96-V98. The line's CurrencyCode and CurrencyRate
                ' then go to v107 and v108.
                StrSQL = StrSQL & " ," & Tran_HeadDetails.GridInfo(i).Saleman1 & "," & Tran_HeadDetails.GridInfo(i).Saleman2 & "," & Tran_HeadDetails.GridInfo(i).Saleman3 & " ," & Tran_HeadDetails.GridInfo(i).SalemanMode1 & "," & Tran_HeadDetails.GridInfo(i).SalemanMode2 & "," & Tran_HeadDetails.GridInfo(i).SalemanMode3 & "," & Tran_HeadDetails.GridInfo(i).SalemanPer1 & "," & Tran_HeadDetails.GridInfo(i).SalemanPer2 & "," & Tran_HeadDetails.GridInfo(i).SalemanPer3 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & " ," & Tran_HeadDetails.GridInfo(i).SpcSalemanApplied1 & "," & Tran_HeadDetails.GridInfo(i).SpcSalemanApplied2 & "," & Tran_HeadDetails.GridInfo(i).SpcSalemanApplied3 & "," & Tran_HeadDetails.GridInfo(i).CurrencyCode & "," & Tran_HeadDetails.GridInfo(i).CurrencyRate & " "
                ' ClrVch is the header's flag passed through MasterYesNo2TrueFalse, and ClrDated
                ' repeats the voucher date, so every line of the voucher gets the same two values.
                StrSQL = StrSQL & " ,'" & Replace(Tran_HeadDetails.GridInfo(i).T1, "'", "''") & "','" & Replace(Tran_HeadDetails.GridInfo(i).T2, "'", "''") & "','" & Replace(Tran_HeadDetails.GridInfo(i).T3, "'", "''") & "','" & Replace(Tran_HeadDetails.GridInfo(i).T4, "'", "''") & "','" & Replace(Tran_HeadDetails.GridInfo(i).T5, "'", "''") & "'," & MasterYesNo2TrueFalse(Tran_HeadDetails.ClrVch) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ",'" & Replace(Tran_HeadDetails.NepaliDate, "'", "''") & "','" & Replace(Tran_HeadDetails.NepaliFY, "'", "''") & "'"
                StrSQL = StrSQL & " )"
                C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                i = i + 1
            End While
        End If

        ' A checklist row is written only when both the general setting and the current user's
        ' control setting ask for it.
        If ConfGeneralVij.EnableDataCheckList And ConfUserControl.GeneralDetails.Maintain_Checklist Then
            ' Both statements write a Type 2 row and differ only in Method: 1 when OldVchcode is
            ' 0, meaning the code was drawn in this call, and 2 when an existing code was
            ' rewritten.
            If OldVchcode = 0 Then  'Save
                str1 = "insert into CheckList ([Type],[TranMastType],[Vchcode],[Vchno],[Method],[VchDate],[EntryDate],[UserName],[ComputerName],[VchAmount],EntryDate1)"
                ' EntryDate is stored as text built from Now in dd-MM-yyyy hh:mm:ss tt, a 12-hour
                ' clock with the culture's AM/PM designator, while EntryDate1 takes today's date
                ' through KP_DateQry. UserName and ComputerName come from CurrentUser and the
                ' machine name.
                str1 = str1 & " Values (2," & Tran_HeadDetails.VchType & "," & Tran_HeadDetails.VchCode & ",'" & Replace(Tran_HeadDetails.Vchno, "'", "''") & "',1," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ",'" & Format(Now, "dd-MM-yyyy hh:mm:ss tt") & "','" & Replace(CurrentUser, "'", "''") & "','" & System.Environment.MachineName.ToString & "'," & Tran_HeadDetails.Amount & "," & KP_DateQry(Today, 0) & ")"
                C_EQ.RunSqlQueryExecute(str1, 1, 0, "")
            Else
                str1 = "insert into CheckList ([Type],[TranMastType],[Vchcode],[Vchno],[Method],[VchDate],[EntryDate],[UserName],[ComputerName],[VchAmount],EntryDate1)"
                str1 = str1 & " Values (2," & Tran_HeadDetails.VchType & "," & Tran_HeadDetails.VchCode & ",'" & Replace(Tran_HeadDetails.Vchno, "'", "''") & "',2," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ",'" & Format(Now, "dd-MM-yyyy hh:mm:ss tt") & "','" & Replace(CurrentUser, "'", "''") & "','" & System.Environment.MachineName.ToString & "'," & Tran_HeadDetails.Amount & "," & KP_DateQry(Today, 0) & ")"
                C_EQ.RunSqlQueryExecute(str1, 1, 0, "")
            End If
        End If

        Dim rs As New Recordset
        ' Code of a commission voucher already linked to this one, or 0 when none is found.
        Dim VchAfterVch As Long
        Dim TranMaxCodeComm As Long

        rs.CursorLocation = CursorLocationEnum.adUseClient

        VchAfterVch = 0

        TranMaxCodeComm = 0

        ' The commission header written below stores this VchCode in V15 and 2 in V16, which is
        ' exactly what this query matches. When nothing matches, VchAfterVch stays 0 and the
        ' deletes below target VchCode 0; when several match, only the first row is read. The
        ' lookup runs for every MasterType, but only the two commission branches act on it.
        rs = C_EQ.RunSqlQueryReturn("select VchCode from Tran1 where VchType=" & 16 & "   and V15=" & Tran_HeadDetails.VchCode & " and V16=2", 1)
        If rs.RecordCount > 0 Then
            VchAfterVch = rs.Fields("VchCode").Value
        End If

        ' Receipt-side commission: taken only for MasterType 14 with both SMPostCommAcc and
        ' SMReceipt on. The linked voucher is rebuilt from scratch on each save instead of being
        ' updated.
        If MasterType = 14 And ConfAcctVij.udtAccountSalesManConfigDet.SMPostCommAcc = True And ConfAcctVij.udtAccountSalesManConfigDet.SMReceipt = True Then
            ' Lines go before the header, so the previous commission voucher is removed entirely
            ' before a new one is built under a new code.
            C_EQ.RunSqlQueryExecute("delete from Tran2 where VchCode = " & VchAfterVch, 1, 0, "")
            C_EQ.RunSqlQueryExecute("delete from Tran1 where VchCode = " & VchAfterVch, 1, 0, "")

            ' A new code is drawn on every save, even when no salesman qualifies and no header is
            ' written; unlike the main header, no read-back confirms it.
            TranMaxCodeComm = TranMaxCode()

            BdrAmt = 0
            masterCode = 1
            ' GridInfo has no Nothing check here, so it must be set whenever a commission branch
            ' runs. Every visited slot is processed, blank grid rows included, and each row's
            ' three salesmen are tried in turn.
            For i = 0 To UBound(Tran_HeadDetails.GridInfo) - 1
                Master1Code = 0
                DrCr = 0
                ' Reads the salesman's master1 row: V3 gives the account for the second row of the
                ' pair and V11 the account for the first. A Saleman code of 0 still runs a lookup
                ' for master1 code 0.
                rRS = C_EQ.RunSqlQueryReturn("select V3,V11,V13 from master1 where code=" & Tran_HeadDetails.GridInfo(i).Saleman1, 1)
                If rRS.RecordCount > 0 Then
                    Master1Code = rRS.Fields("V3").Value
                    DrCr = rRS.Fields("V11").Value
                    ' A salesman is posted only when both accounts are non-zero; otherwise that
                    ' amount is neither posted nor added to BdrAmt.
                    If DrCr <> 0 And Master1Code <> 0 Then
                        BdrAmt = BdrAmt + Tran_HeadDetails.GridInfo(i).SalemanAmt1
                        ' Each qualifying salesman produces a pair of Tran2 rows under
                        ' TranMaxCodeComm, with SeriesCode from MasterSeriesName2Code("Main", 16),
                        ' VchType 16, TranType 0, an empty VchNo and Mastercode2 0.
                        StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V107],[V108],[T1],[T2],[T3],[ClrDated]) VALUES  ("
                        StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & 16 & ",0," & TranMaxCodeComm & "," & masterCode & ",''," & DrCr & " ,0 "
                        ' First row of the pair, on the V11 account. For SalemanAmt1 = 250 it
                        ' writes V1 250, V2 0, V3 -250, V4 0, V5 1, V6 250, V7 0, V8 -250, V9 0,
                        ' then the header's CurrencyCode and CurrencyRate in V107 and V108, blank
                        ' T1-T3 and the voucher date as ClrDated.
                        StrSQL = StrSQL & " ," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & ",0," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 * -1 & ",0,1," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & ",0," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 * -1 & ",0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",' ',' ',' '," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ""
                        StrSQL = StrSQL & " )"
                        C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                        ' masterCode rises after every row, so SrNo runs 1, 2, 3 across all
                        ' salesmen and grid rows: two qualifying salesmen give SrNo 1 to 4.
                        masterCode = masterCode + 1

                        StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V107],[V108],[T1],[T2],[T3],[ClrDated]) VALUES  ("
                        ' Second row, on the V3 account, mirrors the first: for 250 it writes V1
                        ' 0, V2 250, V3 250, V4 0, V5 2, V6 0, V7 250, V8 250, V9 0, so V3 and V8
                        ' of the pair each add up to 0.
                        StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & 16 & ",0," & TranMaxCodeComm & "," & masterCode & ",''," & Master1Code & " ,0 "
                        StrSQL = StrSQL & " ,0," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & ",0,2,0," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & ",0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",' ',' ',' '," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ""
                        StrSQL = StrSQL & " )"
                        C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                        masterCode = masterCode + 1
                    End If
                End If

                ' Saleman2 goes through the same lookup, test and pair of rows, using SalemanAmt2.
                rRS = C_EQ.RunSqlQueryReturn("select V3,V11,V13 from master1 where code=" & Tran_HeadDetails.GridInfo(i).Saleman2, 1)
                If rRS.RecordCount > 0 Then
                    Master1Code = rRS.Fields("V3").Value
                    DrCr = rRS.Fields("V11").Value
                    If DrCr <> 0 And Master1Code <> 0 Then
                        BdrAmt = BdrAmt + Tran_HeadDetails.GridInfo(i).SalemanAmt2
                        StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V107],[V108],[T1],[T2],[T3],[ClrDated]) VALUES  ("
                        StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & 16 & ",0," & TranMaxCodeComm & "," & masterCode & ",''," & DrCr & " ,0 "
                        StrSQL = StrSQL & " ," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & ",0," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 * -1 & ",0,1," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & ",0," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 * -1 & ",0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",' ',' ',' '," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ""
                        StrSQL = StrSQL & " )"
                        C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                        masterCode = masterCode + 1

                        StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V107],[V108],[T1],[T2],[T3],[ClrDated]) VALUES  ("
                        StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & 16 & ",0," & TranMaxCodeComm & "," & masterCode & ",''," & Master1Code & " ,0 "
                        StrSQL = StrSQL & " ,0," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & ",0,2,0," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & ",0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",' ',' ',' '," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ""
                        StrSQL = StrSQL & " )"
                        C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                        masterCode = masterCode + 1
                    End If
                End If

                ' Saleman3 likewise, using SalemanAmt3.
                rRS = C_EQ.RunSqlQueryReturn("select V3,V11,V13 from master1 where code=" & Tran_HeadDetails.GridInfo(i).Saleman3, 1)
                If rRS.RecordCount > 0 Then
                    Master1Code = rRS.Fields("V3").Value
                    DrCr = rRS.Fields("V11").Value
                    If DrCr <> 0 And Master1Code <> 0 Then
                        BdrAmt = BdrAmt + Tran_HeadDetails.GridInfo(i).SalemanAmt3
                        StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V107],[V108],[T1],[T2],[T3],[ClrDated]) VALUES  ("
                        StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & 16 & ",0," & TranMaxCodeComm & "," & masterCode & ",''," & DrCr & " ,0 "
                        StrSQL = StrSQL & " ," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & ",0," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 * -1 & ",0,1," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & ",0," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 * -1 & ",0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",' ',' ',' '," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ""
                        StrSQL = StrSQL & " )"
                        C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                        masterCode = masterCode + 1

                        StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V107],[V108],[T1],[T2],[T3],[ClrDated]) VALUES  ("
                        StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & 16 & ",0," & TranMaxCodeComm & "," & masterCode & ",''," & Master1Code & " ,0 "
                        StrSQL = StrSQL & " ,0," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & ",0,2,0," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & ",0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",' ',' ',' '," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ""
                        StrSQL = StrSQL & " )"
                        C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                        masterCode = masterCode + 1
                    End If
                End If
            Next i
            ' The header is written only when the posted amounts sum to something other than 0:
            ' salesmen posting 250 and 100 give Amount 350. If posted amounts cancel to 0, the
            ' Tran2 pairs already written stay without a Tran1 row.
            If BdrAmt <> 0 Then
                StrSQL = " INSERT INTO Tran1 ([SeriesCode],[Dated],[Dated2],[VchCode],[AutoVchNo],VchType,VchNo,[Narration1],[Narration2],[Amount],[V1],[V15],[V16],[V21],[V23],[V24],[T1],[T15]) VALUES  ("
                ' The commission header takes this voucher's dates, AutoVchNo and currency, uses
                ' VchType 16 with an empty VchNo, and sets V15 to this VchCode and V16 to 2, the
                ' link the lookup above finds on the next save. V1 and V21 are 0 and T1 holds the
                ' fixed text Not Applicable/Non-GST.
                StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & C_MS.getLongDate(Tran_HeadDetails.PDCDate) & "," & TranMaxCodeComm & "," & Tran_HeadDetails.AutoVchNo & "," & 16 & ",''," _
                                     & "'Commission Post From Receipt','',"  & BdrAmt & ""
                StrSQL = StrSQL & " ,0," & Tran_HeadDetails.VchCode & ",2,0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",'" & "Not Applicable/Non-GST" & "',' ' "
                StrSQL = StrSQL & " )"
                C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
            End If
        ElseIf (MasterType = 19 And ConfAcctVij.udtAccountSalesManConfigDet.SMPostCommAcc = True And ConfAcctVij.udtAccountSalesManConfigDet.SMPayment = True) Then

            ' Payment-side commission, for MasterType 19 with SMPostCommAcc and SMPayment on,
            ' repeats the receipt branch step for step. The differences are that the first account
            ' of each pair comes from master1 V13 instead of V11, SrNo is counted in RowCnt, and
            ' the header narration reads Commission Post From Payment.
            C_EQ.RunSqlQueryExecute("delete from Tran2 where VchCode = " & VchAfterVch, 1, 0, "")
            C_EQ.RunSqlQueryExecute("delete from Tran1 where VchCode = " & VchAfterVch, 1, 0, "")

            TranMaxCodeComm = TranMaxCode()

            BdrAmt = 0
            RowCnt = 1
            For i = 0 To UBound(Tran_HeadDetails.GridInfo) - 1
                Master1Code = 0
                DrCr = 0
                rRS = C_EQ.RunSqlQueryReturn("select V3,V11,V13 from master1 where code=" & Tran_HeadDetails.GridInfo(i).Saleman1, 1)
                If rRS.RecordCount > 0 Then
                    Master1Code = rRS.Fields("V3").Value
                    ' V13 rather than V11 supplies the account for the first row of each pair in
                    ' this branch.
                    DrCr = rRS.Fields("V13").Value
                    If DrCr <> 0 And Master1Code <> 0 Then
                        BdrAmt = BdrAmt + Tran_HeadDetails.GridInfo(i).SalemanAmt1
                        StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V107],[V108],[T1],[T2],[T3],[ClrDated]) VALUES  ("
                        StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & 16 & ",0," & TranMaxCodeComm & "," & RowCnt & ",''," & DrCr & " ,0 "
                        StrSQL = StrSQL & " ," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & ",0," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 * -1 & ",0,1," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & ",0," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 * -1 & ",0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",' ',' ',' '," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ""
                        StrSQL = StrSQL & " )"
                        C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                        ' RowCnt rises after every row, so SrNo runs on without gaps across all
                        ' grid rows and salesmen.
                        RowCnt = RowCnt + 1

                        StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V107],[V108],[T1],[T2],[T3],[ClrDated]) VALUES  ("
                        StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & 16 & ",0," & TranMaxCodeComm & "," & RowCnt & ",''," & Master1Code & " ,0 "
                        StrSQL = StrSQL & " ,0," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & ",0,2,0," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt1 & ",0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",' ',' ',' '," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ""
                        StrSQL = StrSQL & " )"
                        C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                        RowCnt = RowCnt + 1
                    End If
                End If

                rRS = C_EQ.RunSqlQueryReturn("select V3,V11,V13 from master1 where code=" & Tran_HeadDetails.GridInfo(i).Saleman2, 1)
                If rRS.RecordCount > 0 Then
                    Master1Code = rRS.Fields("V3").Value
                    DrCr = rRS.Fields("V13").Value
                    If DrCr <> 0 And Master1Code <> 0 Then
                        BdrAmt = BdrAmt + Tran_HeadDetails.GridInfo(i).SalemanAmt2
                        StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V107],[V108],[T1],[T2],[T3],[ClrDated]) VALUES  ("
                        StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & 16 & ",0," & TranMaxCodeComm & "," & RowCnt & ",''," & DrCr & " ,0 "
                        StrSQL = StrSQL & " ," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & ",0," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 * -1 & ",0,1," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & ",0," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 * -1 & ",0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",' ',' ',' '," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ""
                        StrSQL = StrSQL & " )"
                        C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                        RowCnt = RowCnt + 1

                        StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V107],[V108],[T1],[T2],[T3],[ClrDated]) VALUES  ("
                        StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & 16 & ",0," & TranMaxCodeComm & "," & RowCnt & ",''," & Master1Code & " ,0 "
                        StrSQL = StrSQL & " ,0," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & ",0,2,0," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt2 & ",0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",' ',' ',' '," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ""
                        StrSQL = StrSQL & " )"
                        C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                        RowCnt = RowCnt + 1
                    End If
                End If

                rRS = C_EQ.RunSqlQueryReturn("select V3,V11,V13 from master1 where code=" & Tran_HeadDetails.GridInfo(i).Saleman3, 1)
                If rRS.RecordCount > 0 Then
                    Master1Code = rRS.Fields("V3").Value
                    DrCr = rRS.Fields("V13").Value
                    If DrCr <> 0 And Master1Code <> 0 Then
                        BdrAmt = BdrAmt + Tran_HeadDetails.GridInfo(i).SalemanAmt3
                        StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V107],[V108],[T1],[T2],[T3],[ClrDated]) VALUES  ("
                        StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & 16 & ",0," & TranMaxCodeComm & "," & RowCnt & ",''," & DrCr & " ,0 "
                        StrSQL = StrSQL & " ," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & ",0," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 * -1 & ",0,1," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & ",0," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 * -1 & ",0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",' ',' ',' '," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ""
                        StrSQL = StrSQL & " )"
                        C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                        RowCnt = RowCnt + 1

                        StrSQL = " INSERT INTO Tran2 ([SeriesCode],[Dated],[VchType],[TranType],[vchcode],[SrNo],[VchNo],[Mastercode1],[Mastercode2],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V107],[V108],[T1],[T2],[T3],[ClrDated]) VALUES  ("
                        StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & 16 & ",0," & TranMaxCodeComm & "," & RowCnt & ",''," & Master1Code & " ,0 "
                        StrSQL = StrSQL & " ,0," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & ",0,2,0," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & "," & Tran_HeadDetails.GridInfo(i).SalemanAmt3 & ",0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",' ',' ',' '," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ""
                        StrSQL = StrSQL & " )"
                        C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                        RowCnt = RowCnt + 1
                    End If
                End If

            Next i
            ' Same rule as the receipt branch: no header when the posted total is 0.
            If BdrAmt <> 0 Then
                StrSQL = " INSERT INTO Tran1 ([SeriesCode],[Dated],[Dated2],[VchCode],[AutoVchNo],VchType,VchNo,[Narration1],[Narration2],[Amount],[V1],[V15],[V16],[V21],[V23],[V24],[T1],[T15]) VALUES  ("
                StrSQL = StrSQL & " " & C_MS.MasterSeriesName2Code("Main", 16) & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & "," & C_MS.getLongDate(Tran_HeadDetails.PDCDate) & "," & TranMaxCodeComm & "," & Tran_HeadDetails.AutoVchNo & "," & 16 & ",''," _
                                     & "'Commission Post From Payment','',"  & BdrAmt & ""
                StrSQL = StrSQL & " ,0," & Tran_HeadDetails.VchCode & ",2,0," & Tran_HeadDetails.CurrencyCode & "," & Tran_HeadDetails.CurrencyRate & ",'" & "Not Applicable/Non-GST" & "',' ' "
                StrSQL = StrSQL & " )"
                C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
            End If
        End If

        ' Opening-reference rows for the code are removed before the new set is written, so rows
        ' dropped by the caller do not survive an edit.
        Call C_EQ.RunSqlQueryExecute("delete from MasterOpening where vchcode = " & Tran_HeadDetails.VchCode, 1, 0, "")

        StrSQL = " "
        If Not IsNothing(Tran_HeadDetails.OpnInfo) Then
            j = 0
            ' An empty Method ends the loop, Nothing comparing equal to an empty string in VB, and
            ' so does a row with a Method but an empty RefNo; every row after the first such one
            ' is not saved.
            While j <= UBound(Tran_HeadDetails.OpnInfo) - 1
                If Tran_HeadDetails.OpnInfo(j).Method <> vbNullString Then
                    If Len(Tran_HeadDetails.OpnInfo(j).RefNo) = 0 Then
                        Exit While
                    End If
                    ' The VALUES parts built below must follow this column order; MasterType is
                    ' always written as 0 and ItemSrNo takes the row's AccountRow.
                    StrSQL = " INSERT INTO MasterOpening ([MasterCode],[Method],[MasterType],[VchCode],[RefCode],[VchType]" & _
                             ",[SrNo],[ItemSrNo],[Refno],[Dated],[DebitAmt] " & _
                             ",[CreditAmount],[Amount],[DC],[DueDate],[MultiAmount],[Narration],[RefGrp],[MultiCurSymbol] " & _
                             ",[OrginalBillAmt],[Saleman1],[Saleman2],[Saleman3],[CurrCode],[CurrRate],NepaliDate,NepaliFY) " & _
                            " VALUES  ("
                    ' GetMax_RefCode is called for every row written, though its result is used
                    ' only when the row ends up with RefCode 0.
                    maxref = GetMax_RefCode()
                    ' For an Adj. Ref. row the RefCode the caller supplied is replaced by the one
                    ' GetAdjustment_RefCode returns for the row's MasterCode and RefNo; if that
                    ' comes back 0, the row takes maxref below.
                    If Tran_HeadDetails.OpnInfo(j).Method = "Adj. Ref." Then
                        Tran_HeadDetails.OpnInfo(j).RefCode = C_MS.GetAdjustment_RefCode(Tran_HeadDetails.OpnInfo(j).MasterCode, Tran_HeadDetails.OpnInfo(j).RefNo)
                    End If

                    ' A row with RefCode 0 gets maxref; any other row keeps its own. The two
                    ' statements differ only in that value.
                    If Tran_HeadDetails.OpnInfo(j).RefCode = 0 Or IsNothing(Tran_HeadDetails.OpnInfo(j).RefCode) = True Then
                        StrSQL = StrSQL & " " & Tran_HeadDetails.OpnInfo(j).MasterCode & ",'" & Replace(Tran_HeadDetails.OpnInfo(j).Method, "'", "''") & "',0," & Tran_HeadDetails.VchCode & "," & maxref & "," & Tran_HeadDetails.VchType & "," & Tran_HeadDetails.OpnInfo(j).SrNo & "," & Tran_HeadDetails.OpnInfo(j).AccountRow & ",'" & Replace(Tran_HeadDetails.OpnInfo(j).RefNo, "'", "''") & "', " & C_MS.getLongDate(Tran_HeadDetails.OpnInfo(j).Dated) & " ,"
                    Else
                        StrSQL = StrSQL & " " & Tran_HeadDetails.OpnInfo(j).MasterCode & ",'" & Replace(Tran_HeadDetails.OpnInfo(j).Method, "'", "''") & "',0," & Tran_HeadDetails.VchCode & "," & Tran_HeadDetails.OpnInfo(j).RefCode & "," & Tran_HeadDetails.VchType & "," & Tran_HeadDetails.OpnInfo(j).SrNo & "," & Tran_HeadDetails.OpnInfo(j).AccountRow & ",'" & Replace(Tran_HeadDetails.OpnInfo(j).RefNo, "'", "''") & "'," & C_MS.getLongDate(Tran_HeadDetails.OpnInfo(j).Dated) & " ,"
                    End If

                    ' DC takes DC_Nature, MultiAmount takes MiltiCurrAmt and MultiCurSymbol takes
                    ' MultiCur. RefGrp and MultiCur go in unquoted, so they must render as numbers
                    ' for the statement to parse.
                    StrSQL = StrSQL & " " & Tran_HeadDetails.OpnInfo(j).DebitAmt & "," & Tran_HeadDetails.OpnInfo(j).CreditAmt & "," & Tran_HeadDetails.OpnInfo(j).Amount & "," & Tran_HeadDetails.OpnInfo(j).DC_Nature & "," & C_MS.getLongDate(Tran_HeadDetails.OpnInfo(j).DueDate) & " ," & Tran_HeadDetails.OpnInfo(j).MiltiCurrAmt & " ,'" & Replace(Tran_HeadDetails.OpnInfo(j).Narration, "'", "''") & "' ," & Tran_HeadDetails.OpnInfo(j).RefGrp & " ," & Tran_HeadDetails.OpnInfo(j).MultiCur & "," & Tran_HeadDetails.OpnInfo(j).OrgnalBillAmt & "," & Tran_HeadDetails.OpnInfo(j).SaleMan1 & "," & Tran_HeadDetails.OpnInfo(j).SaleMan2 & "," & Tran_HeadDetails.OpnInfo(j).SaleMan3 & "," & _
                            Tran_HeadDetails.OpnInfo(j).CurrencyCode & "," & Tran_HeadDetails.OpnInfo(j).CurrencyRate & " ,'" & Replace(Tran_HeadDetails.OpnInfo(j).NepaliDate, "'", "''") & "' ,'" & Replace(Tran_HeadDetails.OpnInfo(j).NepaliFY, "'", "''") & "' "
                    StrSQL = StrSQL & " )"
                    C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                ElseIf Tran_HeadDetails.OpnInfo(j).Method = vbNullString Then
                    Exit While
                End If
                j = j + 1
            End While
        End If

        ' GSTSummary is cleared once here, and exactly one of the three blocks below refills it,
        ' chosen by the header's T1 text.
        Call C_EQ.RunSqlQueryExecute("Delete from GSTSummary where vchcode = " & Tran_HeadDetails.VchCode, 1, 0, "")

        StrSQL = " "

        ' Both spellings, with and without the space before (B2B), pick this block. The later
        ' VchType 16 block excludes only the spaced spelling, so for a VchType 16 voucher with the
        ' unspaced text the rows written here are deleted again there and replaced by
        ' AccGSTSummary rows.
        If Tran_HeadDetails.T1 = "Registered Expense(B2B)" Or Tran_HeadDetails.T1 = "Registered Expense (B2B)" Then

            If Not IsNothing(Tran_HeadDetails.RegB2B) Then
                i = 0
                While i <= UBound(Tran_HeadDetails.RegB2B) - 1
                    ' Stops at the first row with AccountCode 0.
                    If Tran_HeadDetails.RegB2B(i).AccountCode = 0 Then Exit While
                    ' RecType is the fixed 63, SrNo is the position plus one (the third row gets
                    ' 3), ItemCode takes AccountCode, SENo is 0, and STPTCode, TaxOnMrp and the
                    ' three quantity columns are 0.
                    StrSQL = " INSERT INTO GSTSummary ([VchCode]  ,[Dated] ,[SeriesCode] ,[VchType] ,[RecType] ,[SrNo] , [VchNo] ," & _
                               " [ItemCode] ,[HSNCode] ,[SENo] ,[TaxCat] ,[STPTCode] ,[TaxOnMrp] ,[ItmMainQty] ,[ItmAltQty] ,[ItmSubQty] , " & _
                               "  [PartyCode] , [PartyState]  , [PartyStateCode]  , [LocalInterstate]  , [ZeroTaxType]   , [CompState] , [CompStateCode] , [GSTRepBasis] , [TypeOfDealear] , " & _
                               "[ActualAmt] , [TaxAmt]  , [TaxRate] , [RefNo]  " & " , [IGSTPer] ,[CGSTPer] ,[SGSTPer] ,[IGSTAmt] ,[CGSTAmt] ,[SGSTAmt] ,[Surcharge],[SurchargeAmt] ,[ACessRate] ,[ACessAmt],[CM1],[CM2],[orgvchDate],[orgvchno] )" & _
                               " VALUES  (" & " " & Tran_HeadDetails.VchCode & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ", " & Tran_HeadDetails.SeriesCode & " ," & Tran_HeadDetails.VchType & "," & 63 & "," & Val(i) + 1 & " ,'" & Replace(Tran_HeadDetails.Vchno, "'", "''") & "'," & Tran_HeadDetails.RegB2B(i).AccountCode & ",'" & Replace(Tran_HeadDetails.RegB2B(i).HSNCode, "'", "''") & "',0," & Tran_HeadDetails.RegB2B(i).TaxCat & " ," & 0 & " ,0 ," & 0 & "," & 0 & "," & 0 & ", "
                    ' PartyState takes StateCode, PartyStateCode takes ParyStateCode,
                    ' LocalInterstate takes ActCentralCode and TypeOfDealear takes TypeOfDealer.
                    ' ActualAmt is the taxable amount plus all three taxes: Taxableamt 1000 with
                    ' CGST 90, SGST 90 and IGST 0 stores 1180.
                    StrSQL = StrSQL & " " & Tran_HeadDetails.RegB2B(i).PartyCode & "," & Tran_HeadDetails.RegB2B(i).StateCode & ", " & Tran_HeadDetails.RegB2B(i).ParyStateCode & " ," & Tran_HeadDetails.RegB2B(i).ActCentralCode & ",0,0,0,0," & Tran_HeadDetails.RegB2B(i).TypeOfDealer & "," & Val(Val(Tran_HeadDetails.RegB2B(i).Taxableamt) + Val(Tran_HeadDetails.RegB2B(i).CGST) + Val(Tran_HeadDetails.RegB2B(i).SGST) + Val(Tran_HeadDetails.RegB2B(i).IGST)) & ","
                    ' TaxAmt takes Taxableamt and TaxRate takes GstRate; PurInvNo fills RefNo here
                    ' and orgvchno at the end of the row.
                    StrSQL = StrSQL & " " & Val(Tran_HeadDetails.RegB2B(i).Taxableamt) & "," & Tran_HeadDetails.RegB2B(i).GstRate & " ,'" & Replace(Tran_HeadDetails.RegB2B(i).PurInvNo, "'", "''") & "'," & Tran_HeadDetails.RegB2B(i).IGStRate & "," & Tran_HeadDetails.RegB2B(i).CGStRate & "," & Tran_HeadDetails.RegB2B(i).SGStRate & "," & Tran_HeadDetails.RegB2B(i).IGST & " ," & Tran_HeadDetails.RegB2B(i).CGST & " ," & Tran_HeadDetails.RegB2B(i).SGST & " "
                    ' Surcharge, SurchargeAmt, ACessRate and ACessAmt are 0; CM1 takes ItCCode,
                    ' CM2 takes Unit and orgvchDate takes PurInvDate.
                    StrSQL = StrSQL & " ,0,0,0,0," & Tran_HeadDetails.RegB2B(i).ItCCode & "," & Tran_HeadDetails.RegB2B(i).Unit & "," & C_MS.getLongDate(Tran_HeadDetails.RegB2B(i).PurInvDate) & ",'" & Replace(Tran_HeadDetails.RegB2B(i).PurInvNo, "'", "''") & "' "
                    StrSQL = StrSQL & " )"
                    C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")

                    i = i + 1
                End While
            End If
        ElseIf Tran_HeadDetails.T1 = "Dr. Note Issued against Sale" Or Tran_HeadDetails.T1 = "Cr. Note Received against Purchase" Or Tran_HeadDetails.T1 = "Cr. Note Issued against Sale" Or Tran_HeadDetails.T1 = "Dr. Note Received against Purchase" Then

            ' For the four note texts in T1, AdvReceipt rows are written with RecType equal to
            ' VchType and the row's own SrNo. Unlike the B2B block there is no blank-row stop:
            ' every visited slot becomes a row.
            i = 0
            If Not IsNothing(Tran_HeadDetails.AdvReceipt) Then
                While i <= UBound(Tran_HeadDetails.AdvReceipt) - 1

                    ' ItemCode is 0 and HSNCode takes HSNNo. CM1, CM2 and CM3 take ITC, UNIT and
                    ' TranNature, and the row's Dated and RefNo fill orgvchDate and orgvchno,
                    ' RefNo also filling RefNo.
                    StrSQL = " INSERT INTO GSTSummary ([VchCode]  ,[Dated] ,[SeriesCode] ,[VchType] ,[RecType] ,[SrNo] , [VchNo] ," & _
                                               " [ItemCode] ,[HSNCode] ,[SENo] ,[TaxCat] ,[STPTCode] ,[TaxOnMrp] ,[ItmMainQty] ,[ItmAltQty] ,[ItmSubQty] , " & _
                                               "  [PartyCode] , [PartyState]  , [PartyStateCode]  , [LocalInterstate]  , [ZeroTaxType]   , [CompState] , [CompStateCode] , [GSTRepBasis] , [TypeOfDealear] , " & _
                                               "[ActualAmt] , [TaxAmt]  , [TaxRate] , " & _
                                               "  [RefNo]  , [IGSTPer] ,[CGSTPer] ,[SGSTPer] ,[IGSTAmt] ,[CGSTAmt] ,[SGSTAmt] ,[Surcharge],[SurchargeAmt] ,[ACessRate] ,[ACessAmt],[CM1],[CM2],[CM3],[orgvchDate],[orgvchno] )" & _
                                               " VALUES  (" & " " & Tran_HeadDetails.VchCode & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ", " & Tran_HeadDetails.SeriesCode & " ," & Tran_HeadDetails.VchType & "," & Tran_HeadDetails.VchType & "," & Tran_HeadDetails.AdvReceipt(i).SrNo & ",'" & Replace(Tran_HeadDetails.Vchno, "'", "''") & "',0,'" & Replace(Tran_HeadDetails.AdvReceipt(i).HSNNo, "'", "''") & "' ,'',0,0,0,0 ,0 ,0 , "
                    ' PartyState takes StateCode and ActualAmt takes AdvAmt; ZeroTaxType,
                    ' CompState, CompStateCode, GSTRepBasis and TypeOfDealear are all 0.
                    StrSQL = StrSQL & " " & Tran_HeadDetails.AdvReceipt(i).PartyCode & "," & Tran_HeadDetails.AdvReceipt(i).StateCode & ", " & Tran_HeadDetails.AdvReceipt(i).PartyStateCode & "," & Tran_HeadDetails.AdvReceipt(i).LocalInterstate & ",0,0,0,0,0," & Tran_HeadDetails.AdvReceipt(i).AdvAmt & "," & Tran_HeadDetails.AdvReceipt(i).TaxAmt & "," & Tran_HeadDetails.AdvReceipt(i).TaxRate & " "
                    StrSQL = StrSQL & " ,'" & Replace(Tran_HeadDetails.AdvReceipt(i).RefNo, "'", "''") & "'," & Tran_HeadDetails.AdvReceipt(i).IGSTPer & "," & Tran_HeadDetails.AdvReceipt(i).CGSTPer & "," & Tran_HeadDetails.AdvReceipt(i).SGSTPer & "," & Tran_HeadDetails.AdvReceipt(i).IGSTAmt & " ," & Tran_HeadDetails.AdvReceipt(i).CGSTAmt & " ," & Tran_HeadDetails.AdvReceipt(i).SGSTAmt & " ,0,0,0,0 "
                    StrSQL = StrSQL & " ," & Tran_HeadDetails.AdvReceipt(i).ITC & "," & Tran_HeadDetails.AdvReceipt(i).UNIT & "," & Tran_HeadDetails.AdvReceipt(i).TranNature & "," & C_MS.getLongDate(Tran_HeadDetails.AdvReceipt(i).Dated) & ",'" & Replace(Tran_HeadDetails.AdvReceipt(i).RefNo, "'", "''") & "')"
                    C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")

                    i = i + 1
                End While

            End If

        Else

            ' Any other T1 text writes the same AdvReceipt rows as the note block, but with an
            ' empty HSNCode and without the CM and orgvch columns.
            i = 0
            If Not IsNothing(Tran_HeadDetails.AdvReceipt) Then
                While i <= UBound(Tran_HeadDetails.AdvReceipt) - 1
                    StrSQL = " INSERT INTO GSTSummary ([VchCode]  ,[Dated] ,[SeriesCode] ,[VchType] ,[RecType] ,[SrNo] , [VchNo] ," & _
                               " [ItemCode] ,[HSNCode] ,[SENo] ,[TaxCat] ,[STPTCode] ,[TaxOnMrp] ,[ItmMainQty] ,[ItmAltQty] ,[ItmSubQty] , " & _
                               "  [PartyCode] , [PartyState]  , [PartyStateCode]  , [LocalInterstate]  , [ZeroTaxType]   , [CompState] , [CompStateCode] , [GSTRepBasis] , [TypeOfDealear] , " & _
                               "[ActualAmt] , [TaxAmt]  , [TaxRate] , " & _
                               "[RefNo]  , [IGSTPer] ,[CGSTPer] ,[SGSTPer] ,[IGSTAmt] ,[CGSTAmt] ,[SGSTAmt] ,[Surcharge],[SurchargeAmt] ,[ACessRate] ,[ACessAmt] )" & _
                               " VALUES  (" & " " & Tran_HeadDetails.VchCode & "," & C_MS.getLongDate(Tran_HeadDetails.VchDate) & ", " & Tran_HeadDetails.SeriesCode & " ," & Tran_HeadDetails.VchType & "," & Tran_HeadDetails.VchType & "," & Tran_HeadDetails.AdvReceipt(i).SrNo & ",'" & Replace(Tran_HeadDetails.Vchno, "'", "''") & "',0,'' ,'',0,0,0,0 ,0 ,0 , "
                    StrSQL = StrSQL & " " & Tran_HeadDetails.AdvReceipt(i).PartyCode & "," & Tran_HeadDetails.AdvReceipt(i).StateCode & ", " & Tran_HeadDetails.AdvReceipt(i).PartyStateCode & "," & Tran_HeadDetails.AdvReceipt(i).LocalInterstate & ",0,0,0,0,0," & Tran_HeadDetails.AdvReceipt(i).AdvAmt & "," & Tran_HeadDetails.AdvReceipt(i).TaxAmt & "," & Tran_HeadDetails.AdvReceipt(i).TaxRate & " "
                    StrSQL = StrSQL & " ,'" & Replace(Tran_HeadDetails.AdvReceipt(i).RefNo, "'", "''") & "'," & Tran_HeadDetails.AdvReceipt(i).IGSTPer & "," & Tran_HeadDetails.AdvReceipt(i).CGSTPer & "," & Tran_HeadDetails.AdvReceipt(i).SGSTPer & "," & Tran_HeadDetails.AdvReceipt(i).IGSTAmt & " ," & Tran_HeadDetails.AdvReceipt(i).CGSTAmt & " ," & Tran_HeadDetails.AdvReceipt(i).SGSTAmt & " ,0,0,0,0 "

                    StrSQL = StrSQL & " )"
                    C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")

                    i = i + 1
                End While
            End If

        End If

        ' GSTInfo is cleared for every voucher, but a new row is written only for the two GST
        ' payment texts, so changing T1 away from them drops the old row.
        Call C_EQ.RunSqlQueryExecute("Delete from GSTInfo where vchcode = " & Tran_HeadDetails.VchCode, 1, 0, "")

        If Tran_HeadDetails.T1 = "GST Payment to Government" Or Tran_HeadDetails.T1 = "GST Tax Adjustments" Then
            ' One row per voucher, with SrNo 0. Date takes PeriodEnding, Amount TotalTax, RecType
            ' RecTypeID and Type PayMentID; BankAcType and BankAcNo are written empty, and
            ' BankCode goes in quoted as text.
            StrSQL = " INSERT INTO GSTInfo (  [Date],[Amount],[RecType],[Type],[SrNo],[Description]," & _
                   "[VchCode],[I1],[ChallanNo],[ChallanDate],[ChequeNo],[ChequeDate],[BankName],[BankCode],[Interest],[Penalty]," & _
                   "[BankAcType],[BankAcNo],[CGSTPercent],[SGSTPercent],[IGSTPercent],[CessPercent],[ACessPercent],[CGSTAMT]," & _
                   "[SGSTAMT],[IGSTAMT],[CessAmt],[AcessAmt],[D1],[D2],[D3],[D4]," & _
                   "[D5],[D6],[D7],[D8],[D9],[D10]," & _
                   "[D11],[D12],[D13],[D14],[D15],[LateFee])" & _
            " VALUES  (" & KP_DateQry(Tran_HeadDetails.GstPayment.PeriodEnding, 0) & "," & Tran_HeadDetails.GstPayment.TotalTax & "," & Tran_HeadDetails.GstPayment.RecTypeID & "," & Tran_HeadDetails.GstPayment.PayMentID & ",0" & _
                        ",'" & Replace(Tran_HeadDetails.GstPayment.Description, "'", "''") & "'," & _
                        "" & Tran_HeadDetails.VchCode & "," & Tran_HeadDetails.GstPayment.I1 & ",'" & Replace(Tran_HeadDetails.GstPayment.ChallaNo, "'", "''") & "'," & KP_DateQry(Tran_HeadDetails.GstPayment.ChallanDate, 0) & ",'" & Replace(Tran_HeadDetails.GstPayment.ChequeNo, "'", "''") & "'," & KP_DateQry(Tran_HeadDetails.GstPayment.ChequeDate, 0) & ",'" & Replace(Tran_HeadDetails.GstPayment.BankName, "'", "''") & "','" & Replace(Tran_HeadDetails.GstPayment.BankCode, "'", "''") & "'," & Tran_HeadDetails.GstPayment.TotalInt & "" & _
                        "," & Tran_HeadDetails.GstPayment.TotalPen & ",'','',"
            StrSQL = StrSQL & "" & Tran_HeadDetails.GstPayment.PerCGST & "," & Tran_HeadDetails.GstPayment.PerSGST & "," & Tran_HeadDetails.GstPayment.PerIGST & "," & Tran_HeadDetails.GstPayment.PerCess & "," & Tran_HeadDetails.GstPayment.PerAcess & ""
            ' D1 to D15 are positional: D1-D5 take IntCGST, IntSGST, IntIGST, IntCess and
            ' IntAcess; D6-D10 take the Penl values in the same order; D11-D13 take LateFCGST,
            ' LateFSGST and LateFIGST; D14 and D15 are 0; LateFee takes TotalLatefee.
            StrSQL = StrSQL & "," & Tran_HeadDetails.GstPayment.TaxCGST & "," & Tran_HeadDetails.GstPayment.TaxSGST & "," & Tran_HeadDetails.GstPayment.TaxIGST & "," & Tran_HeadDetails.GstPayment.TaxCess & "," & Tran_HeadDetails.GstPayment.TaxAcess & "," & Tran_HeadDetails.GstPayment.IntCGST & "," & Tran_HeadDetails.GstPayment.IntSGST & "," & Tran_HeadDetails.GstPayment.IntIGST & "," & Tran_HeadDetails.GstPayment.IntCess & "," & Tran_HeadDetails.GstPayment.IntAcess & "," & Tran_HeadDetails.GstPayment.PenlCGST & "," & Tran_HeadDetails.GstPayment.PenlSGST & "," & Tran_HeadDetails.GstPayment.PenlIGST & "," & Tran_HeadDetails.GstPayment.PenlCess & "," & Tran_HeadDetails.GstPayment.PenlAcess & "," & Tran_HeadDetails.GstPayment.LateFCGST & "," & Tran_HeadDetails.GstPayment.LateFSGST & "," & Tran_HeadDetails.GstPayment.LateFIGST & ",0,0," & Tran_HeadDetails.GstPayment.TotalLatefee
            StrSQL = StrSQL & " )"
            C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")

        End If

        'VchOtherInfo

        Call C_EQ.RunSqlQueryExecute("delete from VchOtherInfo where vchcode = " & Tran_HeadDetails.VchCode, 1, 0, "")

        StrSQL = " "
        If Not IsNothing(Tran_HeadDetails.OFld) Then
            j = 0
            ' The loop only looks for a non-empty entry; the first one found triggers a single row
            ' holding OFld(0) to OFld(19), and then the loop ends. With only OFld(7) filled,
            ' indexes 0 to 6 are skipped and one row is written at 7. OFld therefore needs at
            ' least 20 elements once any entry is filled; if all are empty, no row is written.
            While j <= UBound(Tran_HeadDetails.OFld) - 1
                If Len(Tran_HeadDetails.OFld(j)) > 0 Then

                    StrSQL = " INSERT INTO VchOtherInfo ([Vchcode],[Op1],[Op2],[Op3],[Op4],[Op5],[Op6],[Op7],[Op8],[Op9] " & _
                             ",[Op10],[Op11],[Op12],[Op13],[Op14],[Op15],[Op16],[Op17] " & _
                             ",[Op18],[Op19],[Op20]) VALUES  ("
                    ' OFld(0) to OFld(19) map to Op1 to Op20 in order, each quoted with its single
                    ' quotes doubled.
                    StrSQL = StrSQL & " " & Tran_HeadDetails.VchCode & ",'" & Replace(Tran_HeadDetails.OFld(0), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(1), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(2), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(3), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(4), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(5), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(6), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(7), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(8), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(9), "'", "''") & "','" & _
                             Replace(Tran_HeadDetails.OFld(10), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(11), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(12), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(13), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(14), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(15), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(16), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(17), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(18), "'", "''") & "','" & Replace(Tran_HeadDetails.OFld(19), "'", "''") & "' "
                    StrSQL = StrSQL & " )"
                    C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")
                    Exit While
                End If
                j = j + 1
            End While
        End If

        ' For VchType 16, unless T1 is the spaced Registered Expense (B2B), whatever the blocks
        ' above put into GSTSummary is deleted once more and replaced by AccGSTSummary rows.
        If Tran_HeadDetails.VchType = 16 And Not Tran_HeadDetails.T1 = "Registered Expense (B2B)" Then

            Call C_EQ.RunSqlQueryExecute("delete from GSTSummary where vchcode = " & Tran_HeadDetails.VchCode, 1, 0, "")

            StrSQL = " "
            If Not IsNothing(Tran_HeadDetails.AccGSTSummary) Then
                i = 0
                While i <= UBound(Tran_HeadDetails.AccGSTSummary) - 1
                    ' Stops at the first row with PartyCode 0.
                    If Tran_HeadDetails.AccGSTSummary(i).PartyCode = 0 Then Exit While
                    ' Dated goes through KP_DateQry here, while the other GSTSummary blocks use
                    ' getLongDate; RecType and SrNo come from each row.
                    StrSQL = " INSERT INTO GSTSummary ([VchCode]  ,[Dated] ,[SeriesCode] ,[VchType] ,[RecType] ,[SrNo] , [VchNo] ," & _
                           " [ItemCode] ,[HSNCode] ,[SENo] ,[TaxCat] ,[STPTCode] ,[TaxOnMrp] ,[ItmMainQty] ,[ItmAltQty] ,[ItmSubQty] , " & _
                           "  [PartyCode] , [PartyState]  , [PartyStateCode]  , [LocalInterstate]  , [ZeroTaxType]   , [CompState] , [CompStateCode] , [GSTRepBasis] , [TypeOfDealear] , " & _
                           "[ActualAmt] , [TaxAmt]  , [TaxRate] ," & _
                           " [RefNo]  , [IGSTPer] ,[CGSTPer] ,[SGSTPer] ,[IGSTAmt] ,[CGSTAmt] ,[SGSTAmt] ,[Surcharge],[SurchargeAmt] ,[ACessRate] ,[ACessAmt],CM1,CM2,CM3,[orgvchno],[orgvchDate] )" & _
                           " VALUES  (" & " " & Tran_HeadDetails.VchCode & "," & KP_DateQry(Tran_HeadDetails.VchDate, 0) & ", " & Tran_HeadDetails.SeriesCode & "," & Tran_HeadDetails.VchType & "," & Tran_HeadDetails.AccGSTSummary(i).RecType & ","
                    StrSQL = StrSQL & " " & Tran_HeadDetails.AccGSTSummary(i).SrNo & ",'" & Replace(Tran_HeadDetails.Vchno, "'", "''") & "'," & Tran_HeadDetails.AccGSTSummary(i).ItemCode & ",'" & Replace(Tran_HeadDetails.AccGSTSummary(i).HSNCode, "'", "''") & "',"
                    ' PartyCode is written three times, into PartyCode, PartyState and
                    ' PartyStateCode, and SENo goes in quoted as text.
                    StrSQL = StrSQL & " '" & Replace(Tran_HeadDetails.AccGSTSummary(i).SENo, "'", "''") & "'," & Tran_HeadDetails.AccGSTSummary(i).TaxCat & ",0,0,0,0,0," & Tran_HeadDetails.AccGSTSummary(i).PartyCode & "," & Tran_HeadDetails.AccGSTSummary(i).PartyCode & ", "
                    ' CompStateCode fills both CompState and CompStateCode; ZeroTaxType,
                    ' GSTRepBasis and TypeOfDealear are 0, and RefNo is written empty.
                    StrSQL = StrSQL & " " & Tran_HeadDetails.AccGSTSummary(i).PartyCode & "," & Tran_HeadDetails.AccGSTSummary(i).LocalInterstate & ",0," & Tran_HeadDetails.AccGSTSummary(i).CompStateCode & "," & Tran_HeadDetails.AccGSTSummary(i).CompStateCode & ","
                    StrSQL = StrSQL & " 0,0," & Tran_HeadDetails.AccGSTSummary(i).ActualAmt & "," & Tran_HeadDetails.AccGSTSummary(i).TaxAmt & "," & Tran_HeadDetails.AccGSTSummary(i).TaxRate & " ,''," & Tran_HeadDetails.AccGSTSummary(i).IGSTPer & ","
                    StrSQL = StrSQL & " " & Tran_HeadDetails.AccGSTSummary(i).CGSTPer & "," & Tran_HeadDetails.AccGSTSummary(i).SGSTPer & "," & Tran_HeadDetails.AccGSTSummary(i).IGSTAmt & " ," & Tran_HeadDetails.AccGSTSummary(i).CGSTAmt & ","
                    StrSQL = StrSQL & " " & Tran_HeadDetails.AccGSTSummary(i).SGSTAmt & "," & Tran_HeadDetails.AccGSTSummary(i).Surcharge & " ," & Tran_HeadDetails.AccGSTSummary(i).SurchargeAmt & "," & Tran_HeadDetails.AccGSTSummary(i).ACessRate & ","
                    ' CM1, CM2 and CM3 take RCMNature, ITCIlligibility and UnitCode; orgvchno
                    ' comes before orgvchDate here, the reverse of the B2B column list.
                    StrSQL = StrSQL & " " & Tran_HeadDetails.AccGSTSummary(i).ACessAmt & "," & Tran_HeadDetails.AccGSTSummary(i).RCMNature & "," & Tran_HeadDetails.AccGSTSummary(i).ITCIlligibility & "," & Tran_HeadDetails.AccGSTSummary(i).UnitCode & ","
                    StrSQL = StrSQL & " '" & Replace(Tran_HeadDetails.AccGSTSummary(i).OrgVchNo, "'", "''") & "'," & KP_DateQry(Tran_HeadDetails.AccGSTSummary(i).OrgVchDate, 0) & " "
                    StrSQL = StrSQL & " )"
                    C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")

                    i = i + 1
                End While
            End If
        End If

        ' TDS rows for the code are removed before the maximum refcode is read, so the voucher's
        ' own old rows do not count toward it.
        Call C_EQ.RunSqlQueryExecute("delete from tds where Vchcode = " & Tran_HeadDetails.VchCode, 1, 0, "")

        Dim RsTDSMax As New Recordset

        RsTDSMax.CursorLocation = CursorLocationEnum.adUseClient
        ' MAX over an empty table returns one row holding NULL, which becomes 1; otherwise the
        ' next value is the maximum plus one, so 41 gives 42.
        RsTDSMax = C_EQ.RunSqlQueryReturn("Select Max(refcode) from TDS ", 1)

        If RsTDSMax.RecordCount > 0 Then
            ErrChk = 0
            If IsDBNull(RsTDSMax.Fields(0).Value) = True Then
                TDSMax = 1
            Else
                TDSMax = RsTDSMax.Fields(0).Value + 1
            End If
        End If

        If Not IsNothing(Tran_HeadDetails.AccTDS) Then
            i = 0
            ' The INSERT has no column list, so the 31 values from Method to NepaliFY must match
            ' the TDS table's column order exactly. Method, the rates and amounts, Quater and
            ' Rectype go in unquoted, and there is no blank-row stop.
            While i <= UBound(Tran_HeadDetails.AccTDS) - 1
                StrSQL = "Insert into  TDS VALUES ( "
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).Method & ","
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTDS(i).RefNo, "'", "''") & "',"
                ' A row whose own VchCode is 0 takes TDSMax; any other row keeps its RefCode.
                ' TDSMax is not advanced inside the loop, so every such row in one save shares the
                ' same value.
                If Tran_HeadDetails.AccTDS(i).VchCode = 0 Then
                    StrSQL = StrSQL & " " & TDSMax & ","
                Else
                    StrSQL = StrSQL & " " & Tran_HeadDetails.AccTDS(i).RefCode & ","
                End If
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).SrNo & ","
                StrSQL = StrSQL & Tran_HeadDetails.VchCode & ","
                StrSQL = StrSQL & Tran_HeadDetails.VchType & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).MasterCode1 & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).Mastercode2 & ","
                ' EntryDate, DateOfCr and ChequeDate go through KP_DateQry; SrNo comes from the
                ' row while VchCode and VchType come from the header.
                StrSQL = StrSQL & "" & KP_DateQry(Tran_HeadDetails.AccTDS(i).EntryDate, 0) & ","
                StrSQL = StrSQL & "" & KP_DateQry(Tran_HeadDetails.AccTDS(i).DateOfCr, 0) & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).VchAmt & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).TDSRate & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).TDSAmt & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).SurRate & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).SurAmt & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).CessRate & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).CessAmt & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).SHECessRate & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).SHECessAmt & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).Interest & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).OtherAmt & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).LowerRate & ","
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTDS(i).Reason, "'", "''") & "',"
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTDS(i).CertificateNo, "'", "''") & "',"
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTDS(i).ChalanNo, "'", "''") & "',"
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTDS(i).ChequeNo, "'", "''") & "',"
                StrSQL = StrSQL & "" & KP_DateQry(Tran_HeadDetails.AccTDS(i).ChequeDate, 0) & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).Quater & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTDS(i).Rectype & ","
                ' The Nepali date and fiscal-year values come from the header, not from the TDS
                ' row.
                StrSQL = StrSQL & " '" & Replace(Tran_HeadDetails.NepaliDate, "'", "''") & "',"
                StrSQL = StrSQL & " '" & Replace(Tran_HeadDetails.NepaliFY, "'", "''") & "')"
                C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")

                i = i + 1
            End While
        End If
        ' TCS follows the same delete, next-refcode and positional-insert pattern as TDS.
        Call C_EQ.RunSqlQueryExecute("delete from TCS where Vchcode = " & Tran_HeadDetails.VchCode, 1, 0, "")

        Dim RsTCSMax As Recordset

        RsTCSMax = C_EQ.RunSqlQueryReturn("Select Max(refcode) from TCS ", 1)

        ' Same NULL-to-1 rule as TDS; with no row at all, TCSMax keeps its initial 0.
        If RsTCSMax.RecordCount > 0 Then
            If IsDBNull(RsTCSMax.Fields(0).Value) = True Then
                TCSMax = 1
            Else
                TCSMax = RsTCSMax.Fields(0).Value + 1
            End If
        End If

        If Not IsNothing(Tran_HeadDetails.AccTCS) Then
            i = 0
            ' 27 positional values from Method to BSRCode, with no Nepali fields; CategoryCode,
            ' SubCategoryCode and BSRCode go in quoted.
            While i <= UBound(Tran_HeadDetails.AccTCS) - 1
                StrSQL = "Insert into  TCS VALUES ( "
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).Method & ","
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTCS(i).RefNo, "'", "''") & "',"
                ' Here the test is on the row's RefCode: 0 takes TCSMax, shared by every such row
                ' in this save, and any other value is kept.
                If Tran_HeadDetails.AccTCS(i).RefCode = 0 Then
                    StrSQL = StrSQL & " " & TCSMax & ","
                Else
                    StrSQL = StrSQL & " " & Tran_HeadDetails.AccTCS(i).RefCode & ","
                End If
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).SrNo & ","
                StrSQL = StrSQL & Tran_HeadDetails.VchCode & ","
                StrSQL = StrSQL & Tran_HeadDetails.VchType & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).MasterCode1 & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).MasterCode2 & ","
                ' EntryDate, DateOfCredit and ChequeDate go through KP_DateQry; VchCode and
                ' VchType come from the header.
                StrSQL = StrSQL & "" & KP_DateQry(Tran_HeadDetails.AccTCS(i).EntryDate, 0) & ","
                StrSQL = StrSQL & "" & KP_DateQry(Tran_HeadDetails.AccTCS(i).DateOfCredit, 0) & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).VchAmt & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).TCSRate & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).TCSAmt & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).SurchargeRate & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).SurchargeAmt & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).Interest & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).OtherAmt & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).LowerRate & ","
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTCS(i).Reason, "'", "''") & "',"
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTCS(i).ChallanNo, "'", "''") & "',"
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTCS(i).ChequeNo, "'", "''") & "',"
                StrSQL = StrSQL & "" & KP_DateQry(Tran_HeadDetails.AccTCS(i).ChequeDate, 0) & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).Quarter & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTCS(i).RecType & ","
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTCS(i).CategoryCode, "'", "''") & "',"
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTCS(i).SubCategoryCode, "'", "''") & "',"
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTCS(i).BSRCode, "'", "''") & "')"
                C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")

                i = i + 1
            End While
        End If

        ' Cost-centre rows for the code are replaced wholesale, like the other side tables.
        Call C_EQ.RunSqlQueryExecute("delete from TranCostCenter where Vchcode = " & Tran_HeadDetails.VchCode, 1, 0, "")

        If Not IsNothing(Tran_HeadDetails.AccTranCostCenter) Then

            i = 0
            ' Twelve positional values in table order: VchCode, MasterCode1, MasterCode2, SrNo,
            ' VchType, VchNo, Dated, SeriesCode, Value1, Narration, NepaliDate, NepaliFY. The
            ' header supplies VchCode, VchType, VchNo, SeriesCode and the Nepali fields, and every
            ' visited slot becomes a row.
            While i <= UBound(Tran_HeadDetails.AccTranCostCenter) - 1

                StrSQL = "Insert into  TranCostCenter VALUES ( "
                StrSQL = StrSQL & Tran_HeadDetails.VchCode & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTranCostCenter(i).MasterCode1 & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTranCostCenter(i).MasterCode2 & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTranCostCenter(i).SrNo & ","
                StrSQL = StrSQL & Tran_HeadDetails.VchType & ","
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.Vchno, "'", "''") & "',"
                StrSQL = StrSQL & "" & KP_DateQry(Tran_HeadDetails.AccTranCostCenter(i).Dated, 0) & ","
                StrSQL = StrSQL & Tran_HeadDetails.SeriesCode & ","
                StrSQL = StrSQL & Tran_HeadDetails.AccTranCostCenter(i).Value1 & ","
                StrSQL = StrSQL & "'" & Replace(Tran_HeadDetails.AccTranCostCenter(i).Narration, "'", "''") & "',"
                StrSQL = StrSQL & " '" & Replace(Tran_HeadDetails.NepaliDate, "'", "''") & "',"
                StrSQL = StrSQL & " '" & Replace(Tran_HeadDetails.NepaliFY, "'", "''") & "')"
                C_EQ.RunSqlQueryExecute(StrSQL, 1, 0, "")

                i = i + 1
            End While
        End If

        ' Reached only after the header loop confirmed its row, with SaveAfterVchcode already
        ' holding the code the caller should use.
        Return True
    End Function

End Class
