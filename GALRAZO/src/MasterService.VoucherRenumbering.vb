' Renumbers vouchers and runs voucher lookups against the tables reached through KP_DBFY_Conn.
' ReVchNumbering reads a series' settings from master1, builds a voucher number from a starting
' number, an ordinal, padding, prefix, suffix and an optional date, month or financial-year part,
' then writes it to every Tran1, Tran2 and GSTSummary row of one voucher. The other functions each
' open a client-side recordset on Tran1, test whether any row matched, and return a flag or a
' ready-made confirmation prompt, which is an empty string when nothing matched. Each opens its
' own recordset and closes it before returning.
Partial Public Class MasterService

    Public Function ReVchNumbering(ByVal Master_Code As Long, ByVal VchCode As Long, Optional ByRef tmpAutoVchNo As Long = 1, Optional ByRef Vchdate As String = "01-04-2018") As MasterService.udtVchSetting
        Dim RSVchSet As New ADODB.Recordset
        ReVchNumbering.VchNo = ""
        Dim strAutoCrtRecordquery As String = ""
        Dim strHistoryRecordquery As String = ""
        Dim strVchNo As String
        RSVchSet.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If RSVchSet.State = 1 Then RSVchSet.Close()
        ' v6 selects the reset mode (0, 1 or 2, per the comments below) and v3 decides whether
        ' renumbering runs at all.
        RSVchSet.Open("select v6,v3 from master1 where code = " & Master_Code & " ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' When v3 is positive the whole body is skipped: the returned VchNo stays empty and no
        ' table is updated.
        If RSVchSet.Fields("v3").Value > 0 Then
        Else
            If RSVchSet.Fields("v6").Value = 0 Then '----- No Reset
                If KP_Model = "Acc_Model" Then

                    ' Every column is a scalar subquery on the series row, so this query returns
                    ' one identical row per Tran1 row of the series dated exactly on Vchdate, and
                    ' no rows if there are none.
                    strAutoCrtRecordquery = "select (select v9 from master1 where code=" & Master_Code & ")   as StartingNo "
                    strAutoCrtRecordquery += " ,(select t1 from master1 where code = " & Master_Code & ") as Separtor "
                    strAutoCrtRecordquery += " ,(select t2 from master1 where code = " & Master_Code & ") as Preffix"
                    strAutoCrtRecordquery += ",(select t3 from master1 where code = " & Master_Code & ") as Suffix"
                    strAutoCrtRecordquery += " ,(select v6 from master1 where code = " & Master_Code & ") as VchYr"
                    strAutoCrtRecordquery += " ,(select t40 from master1 where code = " & Master_Code & ") as VchPadChr"
                    strAutoCrtRecordquery += " ,(select v13 from master1 where code = " & Master_Code & ") as VchPadLen "
                    strAutoCrtRecordquery += " ,(select v7 from master1 where code = " & Master_Code & ") as EmbYear "
                    strAutoCrtRecordquery += " from tran1 where seriescode = " & Master_Code & " "
                    strAutoCrtRecordquery += " and dated = " & getLongDate(Vchdate) & " "

                Else
                    ' The aggregate makes this query return exactly one row. StartingNo is v9 when
                    ' no AutoVchNo exists for the day, else max(AutoVchNo) + v9; with a max of 10,
                    ' v9 = 1 and tmpAutoVchNo = 1, the number built below is 10 + 1 + 1 - 1 = 11.
                    strAutoCrtRecordquery = "   SELECT  CASE WHEN count([autovchno])= 0 THEN (select v9 from master1 where code=" & Master_Code & ")  else  max(autovchno) +(select v9 from master1 where code=" & Master_Code & ") END"
                    strAutoCrtRecordquery += "   as StartingNo ,(select t1 from master1  where code = " & Master_Code & ") as Separtor,(select t2 from master1 where code = " & Master_Code & ") as Preffix,"
                    strAutoCrtRecordquery += " (select t3 from master1 where code =" & Master_Code & " ) as Suffix"
                    strAutoCrtRecordquery += " ,(select v6 from master1 where code = " & Master_Code & ") as VchYr"
                    strAutoCrtRecordquery += " ,(select t40 from master1 where code = " & Master_Code & ") as VchPadChr"
                    strAutoCrtRecordquery += " ,(select v13 from master1 where code = " & Master_Code & ") as VchPadLen "
                    strAutoCrtRecordquery += " ,(select v7 from master1 where code = " & Master_Code & ") as EmbYear "
                    strAutoCrtRecordquery += " FROM tran1 where seriescode = " & Master_Code & ""
                    strAutoCrtRecordquery += " and dated = " & getLongDate(Vchdate) & " "
                End If
            ElseIf RSVchSet.Fields("v6").Value = 1 Then  '--Reset Every Month
                If KP_Model = "Acc_Model" Then

                    ' Same settings row as the no-reset query, but Tran1 rows are matched on the
                    ' month of their date only, compared with getMonthDate(Vchdate).
                    strAutoCrtRecordquery = "select (select v9 from master1 where code=" & Master_Code & ")   as StartingNo "
                    strAutoCrtRecordquery += " ,(select t1 from master1 where code = " & Master_Code & ") as Separtor "
                    strAutoCrtRecordquery += " ,(select t2 from master1 where code = " & Master_Code & ") as Preffix"
                    strAutoCrtRecordquery += ",(select t3 from master1 where code = " & Master_Code & ") as Suffix"
                    strAutoCrtRecordquery += " ,(select v6 from master1 where code = " & Master_Code & ") as VchYr"
                    strAutoCrtRecordquery += " ,(select t40 from master1 where code = " & Master_Code & ") as VchPadChr"
                    strAutoCrtRecordquery += " ,(select v13 from master1 where code = " & Master_Code & ") as VchPadLen "
                    strAutoCrtRecordquery += " ,(select v7 from master1 where code = " & Master_Code & ") as EmbYear "
                    strAutoCrtRecordquery += " from tran1 where seriescode = " & Master_Code & " "
                    strAutoCrtRecordquery += "  and month(dated) =  " & getMonthDate(Vchdate) & " "
                Else
                    strAutoCrtRecordquery = "   SELECT  (select v9 from master1 where code=" & Master_Code & ")"
                    strAutoCrtRecordquery += "     as StartingNo ,(select t1 from master1  where code = " & Master_Code & ") as Separtor,(select t2 from master1 where code = " & Master_Code & ") as Preffix,"
                    strAutoCrtRecordquery += " (select t3 from master1 where code =" & Master_Code & " ) as Suffix"
                    strAutoCrtRecordquery += " ,(select v6 from master1 where code = " & Master_Code & ") as VchYr"
                    strAutoCrtRecordquery += " ,(select t40 from master1 where code = " & Master_Code & ") as VchPadChr"
                    strAutoCrtRecordquery += " ,(select v13 from master1 where code = " & Master_Code & ") as VchPadLen "
                    strAutoCrtRecordquery += " ,(select v7 from master1 where code = " & Master_Code & ") as EmbYear "
                    strAutoCrtRecordquery += " FROM tran1 where seriescode = " & Master_Code & ""
                    strAutoCrtRecordquery += "  and month(dated) = " & getMonthDate(Vchdate) & " "
                End If
            ElseIf RSVchSet.Fields("v6").Value = 2 Then '--- Reset Every Year
                If KP_Model = "Acc_Model" Then
                    ' No date filter here, so every Tran1 row of the series matches.
                    strAutoCrtRecordquery = "select (select v9 from master1 where code=" & Master_Code & ")   as StartingNo "
                    strAutoCrtRecordquery += " ,(select t1 from master1 where code = " & Master_Code & ") as Separtor "
                    strAutoCrtRecordquery += " ,(select t2 from master1 where code = " & Master_Code & ") as Preffix"
                    strAutoCrtRecordquery += ",(select t3 from master1 where code = " & Master_Code & ") as Suffix"
                    strAutoCrtRecordquery += " ,(select v6 from master1 where code = " & Master_Code & ") as VchYr"
                    strAutoCrtRecordquery += " ,(select t40 from master1 where code = " & Master_Code & ") as VchPadChr"
                    strAutoCrtRecordquery += " ,(select v13 from master1 where code = " & Master_Code & ") as VchPadLen "
                    strAutoCrtRecordquery += " ,(select v7 from master1 where code = " & Master_Code & ") as EmbYear "
                    strAutoCrtRecordquery += " from tran1 where seriescode = " & Master_Code & " "

                Else
                    strAutoCrtRecordquery = "   SELECT  (select v9 from master1 where code=" & Master_Code & ")"
                    strAutoCrtRecordquery += "    as StartingNo ,(select t1 from master1  where code = " & Master_Code & ") as Separtor,(select t2 from master1 where code = " & Master_Code & ") as Preffix,"
                    strAutoCrtRecordquery += " (select t3 from master1 where code =" & Master_Code & " ) as Suffix"
                    strAutoCrtRecordquery += " ,(select v6 from master1 where code = " & Master_Code & ") as VchYr"
                    strAutoCrtRecordquery += " ,(select t40 from master1 where code = " & Master_Code & ") as VchPadChr"
                    strAutoCrtRecordquery += " ,(select v13 from master1 where code = " & Master_Code & ") as VchPadLen "
                    strAutoCrtRecordquery += " ,(select v7 from master1 where code = " & Master_Code & ") as EmbYear "
                    strAutoCrtRecordquery += " FROM tran1 where seriescode = " & Master_Code & ""
                End If
            End If

            If RSVchSet.State = 1 Then RSVchSet.Close()
            ' Reuses the recordset that held the series flags; the earlier result is closed first.
            RSVchSet.Open(strAutoCrtRecordquery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            ' All three branches compute the same value, StartingNo + tmpAutoVchNo - 1, implicitly
            ' converted to text: StartingNo 1 and tmpAutoVchNo 5 give "5".
            If RSVchSet.Fields("VchYr").Value = 0 Then
                strVchNo = RSVchSet.Fields("StartingNo").Value + tmpAutoVchNo - 1
            ElseIf RSVchSet.Fields("VchYr").Value = 1 Then
                strVchNo = RSVchSet.Fields("StartingNo").Value + tmpAutoVchNo - 1
            Else
                strVchNo = RSVchSet.Fields("StartingNo").Value + tmpAutoVchNo - 1
            End If

            ' Pads on the left only when the configured length is longer: "5" with VchPadLen 4 and
            ' VchPadChr "0" becomes "0005"; a longer number is left as is.
            If Val(RSVchSet.Fields("VchPadLen").Value) > Len(strVchNo) Then strVchNo = strVchNo.PadLeft(RSVchSet.Fields("VchPadLen").Value, RSVchSet.Fields("VchPadChr").Value)

            ' The default form is Preffix + number + Suffix; the checks below may overwrite it.
            ' VchYr is v6 again, so it matches the reset mode chosen above.
            If RSVchSet.RecordCount > 0 Then
                ReVchNumbering.VchNo = RSVchSet.Fields("Preffix").Value & strVchNo & RSVchSet.Fields("Suffix").Value

                If RSVchSet.Fields("VchYr").Value = 0 And RSVchSet.Fields("embyear").Value = 2 Then
                    ' Characters 7-10, 4-5 and 1-2 of Vchdate are taken, so a dd-MM-yyyy string
                    ' becomes yyyyMMdd. embyear 2 puts it after the number in place of the suffix;
                    ' embyear 1 puts it in front in place of the prefix.
                    ReVchNumbering.VchNo = RSVchSet.Fields("Preffix").Value & strVchNo & RSVchSet.Fields("Separtor").Value & Mid(Vchdate, 7, 4) & Mid(Vchdate, 4, 2) & Mid(Vchdate, 1, 2)
                ElseIf RSVchSet.Fields("VchYr").Value = 0 And RSVchSet.Fields("embyear").Value = 1 Then
                    ReVchNumbering.VchNo = Mid(Vchdate, 7, 4) & Mid(Vchdate, 4, 2) & Mid(Vchdate, 1, 2) & RSVchSet.Fields("Separtor").Value & strVchNo & RSVchSet.Fields("Suffix").Value
                End If

                If RSVchSet.Fields("VchYr").Value = 1 And RSVchSet.Fields("embyear").Value = 2 Then
                    ' The month digits from Vchdate go to MonthName and its first three letters
                    ' are uppercased, placed after the number (embyear 2) or before it (embyear
                    ' 1).
                    ReVchNumbering.VchNo = RSVchSet.Fields("Preffix").Value & strVchNo & RSVchSet.Fields("Separtor").Value & UCase(Mid(MonthName(Mid(Vchdate, 4, 2)), 1, 3))
                ElseIf RSVchSet.Fields("VchYr").Value = 1 And RSVchSet.Fields("embyear").Value = 1 Then
                    ReVchNumbering.VchNo = UCase(Mid(MonthName(Mid(Vchdate, 4, 2)), 1, 3)) & RSVchSet.Fields("Separtor").Value & strVchNo & RSVchSet.Fields("Suffix").Value
                End If

                If RSVchSet.Fields("VchYr").Value = 2 And RSVchSet.Fields("embyear").Value = 2 Then
                    ' CurrentFinYear is embedded the same way for the yearly mode.
                    ReVchNumbering.VchNo = RSVchSet.Fields("Preffix").Value & strVchNo & RSVchSet.Fields("Separtor").Value & CurrentFinYear
                ElseIf RSVchSet.Fields("VchYr").Value = 2 And RSVchSet.Fields("embyear").Value = 1 Then
                    ReVchNumbering.VchNo = CurrentFinYear & RSVchSet.Fields("Separtor").Value & strVchNo & RSVchSet.Fields("Suffix").Value
                End If

            End If
            ' Right-aligns the number in a 20-character field with leading spaces; text already 20
            ' or more characters long is unchanged. Lookups such as GetDuplicateVch compare
            ' against this padded text.
            ReVchNumbering.VchNo = ReVchNumbering.VchNo.PadLeft(20, " ")
            ' The same number is written to Tran1, Tran2 and GSTSummary for the voucher so the
            ' three tables agree; quotes are doubled for the SQL literal. Only Tran1 stores
            ' AutoVchNo, which feeds max(autovchno) in later no-reset queries.
            KP_DBFY_Conn.Execute("  UPDATE [Tran1] SET VchNo = '" & Replace(ReVchNumbering.VchNo, "'", "''") & "', AutoVchNo = " & tmpAutoVchNo & "  WHERE Vchcode =  " & VchCode)
            KP_DBFY_Conn.Execute("  UPDATE [Tran2] SET VchNo = '" & Replace(ReVchNumbering.VchNo, "'", "''") & "'  WHERE Vchcode =  " & VchCode)
            KP_DBFY_Conn.Execute("  UPDATE [GSTSummary] SET VchNo = '" & Replace(ReVchNumbering.VchNo, "'", "''") & "'  WHERE Vchcode =  " & VchCode)
        End If
        If RSVchSet.State = 1 Then RSVchSet.Close()

    End Function

    ''' <summary>
    ''' Returns True when at least one Tran1 row carries the given voucher code, otherwise False.
    ''' </summary>
    Public Function CheckVchExist(ByVal VchCode As Long) As Boolean
        CheckVchExist = False
        Dim RSVchChk As New ADODB.Recordset
        Dim StrVchChk As String
        RSVchChk.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        StrVchChk = "Select * from Tran1 where vchcode = " & VchCode & " "
        If RSVchChk.State = 1 Then RSVchChk.Close()
        RSVchChk.Open(StrVchChk, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If RSVchChk.RecordCount > 0 Then
            CheckVchExist = True
        End If
        RSVchChk.Close()
    End Function

    ''' <summary>
    ''' Builds a confirmation prompt for copying from the voucher with this code, showing its
    ''' trimmed number and its date as dd-MM-yyyy. Returns an empty string when the code is not
    ''' found.
    ''' </summary>
    Public Function GetCopiedVchInfo(ByVal VchCode As Long) As String
        GetCopiedVchInfo = ""
        Dim RSVchInfo As New ADODB.Recordset
        Dim StrVchInfo As String
        RSVchInfo.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        StrVchInfo = "Select VchType,VchNo,Dated from Tran1 where vchcode = " & VchCode & " "
        If RSVchInfo.State = 1 Then RSVchInfo.Close()
        RSVchInfo.Open(StrVchInfo, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If RSVchInfo.RecordCount > 0 Then
            ' VchType 9 gets the wording that names a sales voucher; every other type gets the
            ' generic wording.
            If RSVchInfo.Fields("VchType").Value = 9 Then
                GetCopiedVchInfo = "Copy data from Sales Voucher No.  - " & Trim(RSVchInfo.Fields("VchNo").Value) & ", Dated - " & Format(RSVchInfo.Fields("Dated").Value, "dd-MM-yyyy") & " ?"
            Else
                GetCopiedVchInfo = "Copy data from Voucher No.  - " & Trim(RSVchInfo.Fields("VchNo").Value) & ", Dated - " & Format(RSVchInfo.Fields("Dated").Value, "dd-MM-yyyy") & " ?"
            End If
        End If
        RSVchInfo.Close()
    End Function

    ''' <summary>
    ''' Looks for a VchType 28 row whose T1 equals the given document number, excluding the row
    ''' whose code is Vchcode. With the default of 0 only a row with code 0 is excluded. The highest
    ''' matching vchcode wins.
    ''' </summary>
    Public Function GetCheckDuplicateGatePassDocNo(ByVal VchNo As String, Optional ByVal Vchcode As Long = 0) As String
        GetCheckDuplicateGatePassDocNo = ""
        Dim RSVchInfo As New ADODB.Recordset
        Dim StrVchInfo As String
        RSVchInfo.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' The document number is checked against T1, but the prompt built below shows that row's
        ' VchNo.
        StrVchInfo = "Select top 1 dated ,vchno from tran1 where [VchType] =  28   and T1 = '" & Replace(VchNo, "'", "''") & "' and vchcode <> " & Vchcode & " order by vchcode desc"
        If RSVchInfo.State = 1 Then RSVchInfo.Close()
        RSVchInfo.Open(StrVchInfo, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If RSVchInfo.RecordCount > 0 Then

            ' An empty result means no duplicate was found; otherwise the returned text is a
            ' continue-or-not question for the caller.
            GetCheckDuplicateGatePassDocNo = "This Party Doc. No. : " & Trim(RSVchInfo.Fields("vchno").Value) & " , Dated : " & Format(RSVchInfo.Fields("dated").Value, "dd-MM-yyyy") & "  already exist. Do you want to Continue ?"

        End If
        RSVchInfo.Close()
    End Function

    ''' <summary>
    ''' Returns True when a Tran1 row in the given series has exactly this VchNo. The comparison
    ''' uses the stored text, which ReVchNumbering pads to 20 characters.
    ''' </summary>
    Public Function GetDuplicateVch(ByVal SelectVchSeriesCode As Long, ByRef VchNo As String, Optional ByRef DuplicateWarning As Integer = 0) As Boolean
        GetDuplicateVch = False
        ' Blank or whitespace-only numbers return False without querying, so DuplicateWarning is
        ' left unchanged.
        If Trim(VchNo) = "" Then Exit Function
        Dim RSVchNo As New ADODB.Recordset
        Dim strVchNo As String
        RSVchNo.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' WarnMsg brings the series' v4 setting along with each matching row, so one query answers
        ' both the duplicate check and the warning level.
        strVchNo = "Select *,(select top 1 v4 from master1 where code = " & SelectVchSeriesCode & " ) as WarnMsg  from tran1 where  VchNo = '" & Replace(VchNo, "'", "''") & "' and SeriesCode = " & SelectVchSeriesCode & " "
        If RSVchNo.State = 1 Then RSVchNo.Close()
        RSVchNo.Open(strVchNo, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If RSVchNo.RecordCount > 0 Then
            GetDuplicateVch = True
            ' DuplicateWarning is written only when a duplicate is found; otherwise the caller's
            ' value stays as passed.
            DuplicateWarning = RSVchNo.Fields("WarnMsg").Value
        End If
        If RSVchNo.State = 1 Then RSVchNo.Close()
    End Function

End Class
