' Works out the next number for a series whose settings sit in a master1 row, from the autovchno
' values already saved in tran1 for that series. A first query reads the row's v3 and v6 flags. v6
' sets the date window for the count, and KP_Model picks between an iif form and a CASE form of
' the same second query. That second query also returns the prefix, suffix, separator, padding and
' v6/v7 flags, which decide how the padded number is joined with a date, month or financial-year
' tag. Every path, errors included, ends at L0, which closes the recordset and returns the result
' as filled so far.
Imports ADODB
Partial Public Class MasterService


    ''' <summary>
    ''' AutoVchNo in the result is the next counter value and VchNo is the formatted text. Vchdate
    ''' is read by position as dd-mm-yyyy: day at 1, month at 4, year at 7. BooksFromDate starts the
    ''' book-year window. CurrentFinY gives the year for the financial-year tag.
    ''' </summary>
    Public Function GetVchNumber(ByVal Master_Code As Long, Optional ByRef Vchdate As String = "01-04-2018", Optional ByRef tmpVchNo As String = "", Optional ByRef BooksFromDate As Date = Nothing, Optional ByRef CurrentFinY As Date = Nothing) As udtVchSetting
        ' Any runtime error skips the rest and returns what is already in the result, so a failure
        ' before a number is built yields AutoVchNo 0 and VchNo equal to tmpVchNo.
        On Error GoTo L0

        Dim rst As ADODB.Recordset

        Dim SQL As String = ""
        Dim tSQL As String = ""

        ' These defaults are what callers get when the series is skipped or an early error occurs.
        GetVchNumber.AutoVchNo = 0
        GetVchNumber.VchNo = tmpVchNo
        ' The tag is stored on the shared GlobalConntion. + binds tighter than &, so the second
        ' part is the last two digits plus one: a 2018 date gives "18" & "-" & 19, that is
        ' "18-19".
        GlobalConntion.CurrentFinYear = Mid(Year(CurrentFinY), 3, 2) & "-" & Mid(Year(CurrentFinY), 3, 2) + 1
        ' This is the last day of the book year, one year after BooksFromDate less a day, so
        ' 01-04-2018 gives 31-03-2019. It is the upper bound for the month and year windows.
        Dim FyearTo As Date = DateAdd("d", -1, DateAdd("yyyy", 1, BooksFromDate))

        rst = New ADODB.Recordset
        rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rst.State = 1 Then rst.Close()
        ' Master_Code is concatenated into the SQL as a number. If no master1 row matches, reading
        ' Fields on the empty recordset raises an error and the defaults come back.
        rst.Open("select v6,v3 from master1 where code = " & Master_Code & " ", GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' A positive v3 turns automatic numbering off for the series: control jumps to L0 with the
        ' defaults.
        If rst.Fields("v3").Value > 0 Then
            GoTo L0
        End If

        ' v6 chooses the window for the highest autovchno. With 0 it is rows dated on Vchdate,
        ' with 1 rows in the same month inside the book year, and with 2 the whole book year. Any
        ' other value leaves SQL empty, so the later Open fails and the defaults are returned.
        If rst.Fields("v6").Value = 0 Then
            ' ------- New Algo For Vch Prefix And Suffix Based On Month
            If GlobalConntion.KP_Model = "Acc_Model" Then
                ' StartingNo is v9 for an empty window, otherwise the window's max autovchno plus
                ' v9. LastAutoVchNo is 1 or max plus 1. With v9 = 1 and a max of 41, both come out
                ' as 42.
                SQL = "select iif(count(autovchno)=0,(select v9 from master1 where code=" & Master_Code & "),max(autovchno) +(select v9 from master1 where code=" & Master_Code & ") )  as StartingNo "
                SQL = SQL & " ,(select t1 from master1 where code = " & Master_Code & ") as Separtor "
                SQL = SQL & " ,(select t2 from master1 where code = " & Master_Code & ") as Preffix"
                SQL = SQL & ",(select t3 from master1 where code = " & Master_Code & ") as Suffix"
                SQL = SQL & " ,(select v6 from master1 where code = " & Master_Code & ") as VchYr"
                SQL = SQL & " ,iif(count(autovchno)=0,1,max(autovchno)+1) as LastAutoVchNo"
                SQL = SQL & " ,(select t40 from master1 where code = " & Master_Code & ") as VchPadChr"
                SQL = SQL & " ,(select v13 from master1 where code = " & Master_Code & ") as VchPadLen "
                SQL = SQL & " ,(select v7 from master1 where code = " & Master_Code & ") as EmbYear "
                SQL = SQL & " from tran1 where seriescode = " & Master_Code & " "
                SQL = SQL & " and dated = " & getLongDate(Vchdate) & " "
            Else
                ' This builds the same columns as the iif form, written with CASE WHEN for the
                ' other model.
                SQL = "   SELECT  CASE WHEN count([autovchno])= 0 THEN (select v9 from master1 where code=" & Master_Code & ")  else  max(autovchno) +(select v9 from master1 where code=" & Master_Code & ")"
                SQL = SQL & "    End as StartingNo ,(select t1 from master1  where code = " & Master_Code & ") as Separtor,(select t2 from master1 where code = " & Master_Code & ") as Preffix,"
                SQL = SQL & " (select t3 from master1 where code =" & Master_Code & " ) as Suffix,"
                SQL = SQL & " (select v6 from master1 where code = " & Master_Code & ") as VchYr"
                SQL = SQL & " ,(select t40 from master1 where code = " & Master_Code & ") as VchPadChr"
                SQL = SQL & " ,(select v13 from master1 where code = " & Master_Code & ") as VchPadLen "
                SQL = SQL & " ,(select v7 from master1 where code = " & Master_Code & ") as EmbYear "
                SQL = SQL & " ,CASE WHEN count(autovchno)=0 THEN 1 "
                SQL = SQL & "else  max(autovchno)+1      End as LastAutoVchNo "
                SQL = SQL & " FROM tran1 where seriescode = " & Master_Code & ""
                SQL = SQL & " and dated = " & getLongDate(Vchdate) & " "
            End If
        ElseIf rst.Fields("v6").Value = 1 Then
            If GlobalConntion.KP_Model = "Acc_Model" Then
                SQL = "select iif(count(autovchno)=0,(select v9 from master1 where code=" & Master_Code & "),max(autovchno) +(select v9 from master1 where code=" & Master_Code & ") )  as StartingNo "
                SQL = SQL & " ,(select t1 from master1 where code = " & Master_Code & ") as Separtor "
                SQL = SQL & " ,(select t2 from master1 where code = " & Master_Code & ") as Preffix"
                SQL = SQL & ",(select t3 from master1 where code = " & Master_Code & ") as Suffix"
                SQL = SQL & " ,(select v6 from master1 where code = " & Master_Code & ") as VchYr"
                SQL = SQL & " ,iif(count(autovchno)=0,1,max(autovchno)+1) as LastAutoVchNo"
                SQL = SQL & " ,(select t40 from master1 where code = " & Master_Code & ") as VchPadChr"
                SQL = SQL & " ,(select v13 from master1 where code = " & Master_Code & ") as VchPadLen "
                SQL = SQL & " ,(select v7 from master1 where code = " & Master_Code & ") as EmbYear "
                SQL = SQL & " from tran1 where seriescode = " & Master_Code & " "
                ' month(dated) alone would match that month in every year, so the BooksFromDate to
                ' FyearTo bounds keep the count inside one book year.
                SQL = SQL & "  and month(dated) =  " & getMonthDate(Vchdate) & " and Dated >= " & MasterStuctures.KP_DateQry(BooksFromDate, 0) & " and Dated <= " & MasterStuctures.KP_DateQry(FyearTo, 0) & ""
            Else
                SQL = "   SELECT  CASE WHEN count([autovchno])= 0 THEN (select v9 from master1 where code=" & Master_Code & ")  else  max(autovchno) +(select v9 from master1 where code=" & Master_Code & ")"
                SQL = SQL & "    End as StartingNo ,(select t1 from master1  where code = " & Master_Code & ") as Separtor,(select t2 from master1 where code = " & Master_Code & ") as Preffix,"
                SQL = SQL & " (select t3 from master1 where code =" & Master_Code & " ) as Suffix,"
                SQL = SQL & " (select v6 from master1 where code = " & Master_Code & ") as VchYr"
                SQL = SQL & " ,(select t40 from master1 where code = " & Master_Code & ") as VchPadChr"
                SQL = SQL & " ,(select v13 from master1 where code = " & Master_Code & ") as VchPadLen "
                SQL = SQL & " ,(select v7 from master1 where code = " & Master_Code & ") as EmbYear "
                SQL = SQL & " ,CASE WHEN count(autovchno)=0 THEN 1 "
                SQL = SQL & "else  max(autovchno)+1      End as LastAutoVchNo "
                SQL = SQL & " FROM tran1 where seriescode = " & Master_Code & ""
                SQL = SQL & "  and month(dated) = " & getMonthDate(Vchdate) & " and Dated >= " & MasterStuctures.KP_DateQry(BooksFromDate, 0) & " and Dated <= " & MasterStuctures.KP_DateQry(FyearTo, 0) & ""
            End If
        ElseIf rst.Fields("v6").Value = 2 Then
            If GlobalConntion.KP_Model = "Acc_Model" Then
                SQL = "select iif(count(autovchno)=0,(select v9 from master1 where code=" & Master_Code & "  ),max(autovchno) +(select v9 from master1 where code=" & Master_Code & "  ) )  as StartingNo "
                SQL = SQL & " ,(select t1 from master1 where code = " & Master_Code & "  ) as Separtor "
                SQL = SQL & " ,(select t2 from master1 where code = " & Master_Code & "  ) as Preffix"
                SQL = SQL & ",(select t3 from master1 where code = " & Master_Code & "  ) as Suffix"
                SQL = SQL & " ,(select v6 from master1 where code = " & Master_Code & "  ) as VchYr"
                SQL = SQL & " ,iif(count(autovchno)=0,1,max(autovchno)+1) as LastAutoVchNo"
                SQL = SQL & " ,(select t40 from master1 where code = " & Master_Code & "  ) as VchPadChr"
                SQL = SQL & " ,(select v13 from master1 where code = " & Master_Code & "  ) as VchPadLen "
                SQL = SQL & " ,(select v7 from master1 where code = " & Master_Code & "  ) as EmbYear "
                SQL = SQL & " from tran1 where seriescode = " & Master_Code & ""
                ' There is no month filter here, so the count runs across the book year. A new
                ' BooksFromDate gives an empty window, and StartingNo drops back to v9.
                SQL = SQL & " and Dated >= " & MasterStuctures.KP_DateQry(BooksFromDate, 0) & " and Dated <= " & MasterStuctures.KP_DateQry(FyearTo, 0) & ""
            Else
                SQL = " SELECT  CASE WHEN count([autovchno])= 0 THEN (select v9 from master1 where code=" & Master_Code & "  )  else  max(autovchno) +(select v9 from master1 where code=" & Master_Code & ")"
                SQL = SQL & " End as StartingNo ,(select t1 from master1  where code = " & Master_Code & ") as Separtor,(select t2 from master1 where code = " & Master_Code & ") as Preffix"
                SQL = SQL & " ,(select t3 from master1 where code =" & Master_Code & " ) as Suffix"
                SQL = SQL & " ,(select v6 from master1 where code = " & Master_Code & ") as VchYr"
                SQL = SQL & " ,(select t40 from master1 where code = " & Master_Code & ") as VchPadChr"
                SQL = SQL & " ,(select v13 from master1 where code = " & Master_Code & ") as VchPadLen "
                SQL = SQL & " ,(select v7 from master1 where code = " & Master_Code & ") as EmbYear "
                SQL = SQL & " ,CASE WHEN count(autovchno)=0 THEN 1 "
                SQL = SQL & "else  max(autovchno)+1      End as LastAutoVchNo "
                SQL = SQL & " FROM tran1 where seriescode = " & Master_Code & ""
                SQL = SQL & " and Dated >= " & MasterStuctures.KP_DateQry(BooksFromDate, 0) & " and Dated <= " & MasterStuctures.KP_DateQry(FyearTo, 0) & ""
            End If
        End If


        If rst.State = 1 Then rst.Close()
        ' An aggregate query without GROUP BY returns one row even when tran1 has no match, so the
        ' fields below are readable.
        rst.Open(SQL, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        ' The value is held as text so its length can be compared with the pad length.
        Dim tmpStartingNo As String = rst.Fields("StartingNo").Value

        ' Padding applies only when VchPadLen exceeds the current length; "42" with length 5 and
        ' pad character "0" becomes "00042". A shorter pad length leaves the text as is, never
        ' cut.
        If Val(rst.Fields("VchPadLen").Value) > Len(tmpStartingNo) Then
            tmpStartingNo = tmpStartingNo.PadLeft(rst.Fields("VchPadLen").Value, rst.Fields("VchPadChr").Value)
        End If
        If rst.RecordCount > 0 Then
            GetVchNumber.AutoVchNo = rst.Fields("LastAutoVchNo").Value
            ' This base layout is prefix, padded number and suffix, with no separator. It is kept
            ' when v7 (embyear) is neither 1 nor 2. VchYr is the same v6 that chose the counting
            ' window.
            GetVchNumber.VchNo = rst.Fields("Preffix").Value & tmpStartingNo & rst.Fields("Suffix").Value

            '---for change in numbering rule

            If rst.Fields("VchYr").Value = 0 And rst.Fields("embyear").Value = 2 Then
                GetVchNumber.AutoVchNo = rst.Fields("LastAutoVchNo").Value
                ' The tag follows the number and the suffix is dropped. Vchdate is rearranged to
                ' yyyymmdd, so prefix "INV", number "007", separator "/" and 05-06-2018 give
                ' "INV007/20180605".
                GetVchNumber.VchNo = rst.Fields("Preffix").Value & tmpStartingNo & rst.Fields("Separtor").Value & Mid(Vchdate, 7, 4) & Mid(Vchdate, 4, 2) & Mid(Vchdate, 1, 2)
            ElseIf rst.Fields("VchYr").Value = 0 And rst.Fields("embyear").Value = 1 Then
                GetVchNumber.AutoVchNo = rst.Fields("LastAutoVchNo").Value
                ' The date leads and the prefix is dropped, giving "20180605/007" followed by the
                ' suffix.
                GetVchNumber.VchNo = Mid(Vchdate, 7, 4) & Mid(Vchdate, 4, 2) & Mid(Vchdate, 1, 2) & rst.Fields("Separtor").Value & tmpStartingNo & rst.Fields("Suffix").Value
            End If

            If rst.Fields("VchYr").Value = 1 And rst.Fields("embyear").Value = 2 Then
                GetVchNumber.AutoVchNo = rst.Fields("LastAutoVchNo").Value
                ' The month tag is MonthName of the mm part, cut to three letters and upper-cased,
                ' so 05-06-2018 yields "JUN". It follows the number here and leads it in the next
                ' branch.
                GetVchNumber.VchNo = rst.Fields("Preffix").Value & tmpStartingNo & rst.Fields("Separtor").Value & UCase(Mid(MonthName(Mid(Vchdate, 4, 2)), 1, 3))
            ElseIf rst.Fields("VchYr").Value = 1 And rst.Fields("embyear").Value = 1 Then
                GetVchNumber.AutoVchNo = rst.Fields("LastAutoVchNo").Value
                GetVchNumber.VchNo = UCase(Mid(MonthName(Mid(Vchdate, 4, 2)), 1, 3)) & rst.Fields("Separtor").Value & tmpStartingNo & rst.Fields("Suffix").Value
            End If

            If rst.Fields("VchYr").Value = 2 And rst.Fields("embyear").Value = 2 Then
                GetVchNumber.AutoVchNo = rst.Fields("LastAutoVchNo").Value
                ' This uses the financial-year tag built at the start, e.g. "INV007/18-19". In the
                ' v7 = 1 branch it leads instead, as "18-19/007" plus the suffix.
                GetVchNumber.VchNo = rst.Fields("Preffix").Value & tmpStartingNo & rst.Fields("Separtor").Value & GlobalConntion.CurrentFinYear
            ElseIf rst.Fields("VchYr").Value = 2 And rst.Fields("embyear").Value = 1 Then
                GetVchNumber.AutoVchNo = rst.Fields("LastAutoVchNo").Value
                GetVchNumber.VchNo = GlobalConntion.CurrentFinYear & rst.Fields("Separtor").Value & tmpStartingNo & rst.Fields("Suffix").Value
            End If

        End If

' This is the shared exit for normal completion, the v3 skip and every error.
L0:
        ' rst is Nothing only if an error struck before it was created. Otherwise whichever query
        ' left it open is closed here.
        If rst IsNot Nothing AndAlso rst.State = 1 Then rst.Close()
        ' The function-name variable holds either the built number or the defaults.
        Return GetVchNumber
    End Function

End Class
