' Looks up recent voucher data in the Tran1, Tran2 and Master1 tables with ADODB queries on the
' shared KP_DBFY_Conn connection. Each method opens a client-side recordset, reads at most the top
' row and closes it before returning. The Tran2 lookups take the newest row by descending VchCode
' for a voucher type and a side chosen by Dc. The master lookup splits "alias-name" text to find a
' code. The Tran1 lookups find the newest voucher for a series and number and return its date as
' text, or the marker "NOVchFound" when nothing matches.
Imports ADODB
Imports ADODB.CursorLocationEnum
Imports ADODB.ObjectStateEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Partial Public Class MasterService

    ''' <summary>
    ''' Returns T1 from the newest Tran2 row for the voucher type, skipping rows where T1 is empty.
    ''' Dc "D" selects rows with V5=1, and any other value selects V5=2.
    ''' </summary>
    Public Function GetLongNarration3(ByVal VchType As Integer, ByVal Dc As String) As String
        Dim sql As String = ""
        If Dc = "D" Then
            sql = "Select  Top 1 T1 from Tran2 Where VchType=" & VchType & " and V5=1 and len(T1)>0 Order By VchCode Desc"
        Else
            sql = "Select  Top 1 T1 from Tran2 Where VchType=" & VchType & " and V5=2 and len(T1)>0 Order By VchCode Desc"
        End If
        Dim rsLastRow As New Recordset
        ' A client-side cursor makes RecordCount report the real row count, which the RecordCount
        ' > 0 test below relies on.
        rsLastRow.CursorLocation = adUseClient
        ' A newly created Recordset is closed, so this guard only matters if the object is reused.
        If rsLastRow.State = adStateOpen Then rsLastRow.Close()
        rsLastRow.Open(sql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
        ' When no row matches, the number 0 is assigned to the String result, so callers receive
        ' the text "0" rather than an empty string.
        If rsLastRow.RecordCount > 0 Then GetLongNarration3 = rsLastRow.Fields("T1").Value Else GetLongNarration3 = 0
        rsLastRow.Close()
    End Function

    ''' <summary>
    ''' Returns MasterCode1 from the newest Tran2 row (highest VchCode) for the voucher type and the
    ''' V5 side chosen by Dc, or 0 when there is none. Unlike GetLongNarration3, it does not skip
    ''' rows by their content.
    ''' </summary>
    Public Function GetLastSavedAct(ByVal VchType As Integer, ByVal Dc As Char) As Long
        Dim sql As String = ""
        Dim rsLastRow As New Recordset
        rsLastRow.CursorLocation = adUseClient
        If Dc = "D" Then
            sql = "Select  Top 1 MasterCode1 from Tran2 Where VchType=" & VchType & " and V5=1 Order By VchCode Desc"
        Else
            sql = "Select  Top 1 MasterCode1 from Tran2 Where VchType=" & VchType & " and V5=2 Order By VchCode Desc"
        End If
        If rsLastRow.State = adStateOpen Then rsLastRow.Close()
        rsLastRow.Open(sql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
        If rsLastRow.RecordCount > 0 Then GetLastSavedAct = rsLastRow.Fields(0).Value Else GetLastSavedAct = 0
        rsLastRow.Close()
    End Function

    ''' <summary>
    ''' Turns "alias-name" text into a Master1 code. The part before the first hyphen is matched
    ''' against Alias, everything after it is matched against Name, and MasterType narrows the
    ''' search. Returns 0 for empty input, for text without a hyphen, or when no row matches.
    ''' </summary>
    Public Function MasterSeriesIDName2Code(ByVal MasterName As String, ByVal MasterType As Integer) As Long
        Dim rss1 As Recordset
        Dim tmpSelectQry As String
        Dim tmpName As String
        Dim MasterCode As Long = 0
        If MasterName = "" Then Return MasterCode

        Dim tmpSplitData() As String

        ' For "S1-North-East", tmpSplitData is {"S1","North","East"}. The loop rebuilds
        ' "North-East-", and the trailing hyphen is cut before querying, giving Alias S1 and Name
        ' North-East.
        tmpSplitData = Split(MasterName, "-")
        rss1 = New Recordset
        tmpName = ""
        For i = 1 To UBound(tmpSplitData)
            tmpName = tmpName & tmpSplitData(i) & "-"
        Next
        ' With no hyphen, UBound is 0, the loop never runs and tmpName stays empty. Text like
        ' "S1-" instead yields "-", which becomes an empty Name in the query.
        If tmpName = "" Then Return MasterCode
        rss1.CursorLocation = adUseClient
        ' Single quotes are doubled in both values so that names containing apostrophes stay
        ' inside their SQL string literals.
        tmpSelectQry = "Select Code  from master1 where ([Name] = '" & Replace(Mid(tmpName, 1, tmpName.Length - 1), "'", "''") & "' and [Alias] = '" & Replace(tmpSplitData(0), "'", "''") & "')" & " and Mastertype = " & MasterType
        If rss1.State = adStateOpen Then rss1.Close()
        rss1.Open(tmpSelectQry, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
        If rss1.RecordCount > 0 Then MasterCode = rss1.Fields(0).Value
        rss1.Close()
        Return MasterCode
    End Function

    ''' <summary>
    ''' Returns the date of the newest Tran1 voucher (highest VchCode) matching type, series and
    ''' number. DDMMType picks the order (0 day-month-year, 1 month-day-year, 2 year-month-day) and
    ''' DDMMSeprator picks the separator (0 hyphen, 1 slash, 2 dot). "NOVchFound" is returned for
    ''' series 0, for no match, or for codes outside 0 to 2.
    ''' </summary>
    Public Function GetLastDate_Series(ByVal MasterVchType As Integer, ByVal SeriesCode As Long, ByVal VchNo As String, Optional ByRef DDMMType As Integer = 0, Optional ByRef DDMMSeprator As Integer = 0, Optional ByRef NepaliDate As Boolean = False, Optional ByRef CompanyDateType As String = "Roman Date", Optional ByRef BooksFromDate As DateTime = #12:00:00 AM#) As String
        Dim NOVchFound As String = "NOVchFound"
        Dim tmpSelectQry As String
        Dim tmpTranDate As Date, tmpLastDate As Date
        Dim rsstr1 As Recordset
        Dim FydateTo As Date
        Dim rssys As Recordset
        If SeriesCode = 0 Then Return NOVchFound

        ' Leaving BooksFromDate at its default means the search covers every date. Any other value
        ' limits the search to one year starting on that date.
        If BooksFromDate = #12:00:00 AM# Then

            rsstr1 = New Recordset
            rsstr1.CursorLocation = adUseClient
            tmpSelectQry = "Select top 1 dated ,NepaliDate  from tran1 where [VchType] = " & MasterVchType & " and  [SeriesCode] = " & SeriesCode & "  and VchNo = '" & Replace(VchNo, "'", "''") & "'   order by vchcode desc"
            If rsstr1.State = adStateOpen Then rsstr1.Close()
            rsstr1.Open(tmpSelectQry, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
            If rsstr1.RecordCount > 0 Then
                ' The quoted separators in the format strings are literal, so the output does not
                ' pick up the current culture's date separator.
                tmpTranDate = rsstr1.Fields(0).Value

                If DDMMType = 0 And DDMMSeprator = 0 Then
                    NOVchFound = tmpTranDate.ToString("dd'-'MM'-'yyyy")
                End If
                If DDMMType = 0 And DDMMSeprator = 1 Then
                    NOVchFound = tmpTranDate.ToString("dd'/'MM'/'yyyy")
                End If
                If DDMMType = 0 And DDMMSeprator = 2 Then
                    NOVchFound = tmpTranDate.ToString("dd'.'MM'.'yyyy")
                End If

                If DDMMType = 1 And DDMMSeprator = 0 Then
                    NOVchFound = tmpTranDate.ToString("MM'-'dd'-'yyyy")
                End If
                If DDMMType = 1 And DDMMSeprator = 1 Then
                    NOVchFound = tmpTranDate.ToString("MM'/'dd'/'yyyy")
                End If
                If DDMMType = 1 And DDMMSeprator = 2 Then
                    NOVchFound = tmpTranDate.ToString("MM'.'dd'.'yyyy")
                End If
                If DDMMType = 2 And DDMMSeprator = 0 Then
                    NOVchFound = tmpTranDate.ToString("yyyy'-'MM'-'dd")
                End If
                If DDMMType = 2 And DDMMSeprator = 1 Then
                    NOVchFound = tmpTranDate.ToString("yyyy'/'MM'/'dd")
                End If
                If DDMMType = 2 And DDMMSeprator = 2 Then
                    NOVchFound = tmpTranDate.ToString("yyyy'.'MM'.'dd")
                End If

                ' Only when both flags hold is the Gregorian text overwritten from the stored
                ' NepaliDate text. That text is cut by position (characters 1-4 year, 6-7 month,
                ' 9-10 day), so "2080-05-17" with DDMMType 0 and separator 1 gives "17/05/2080".
                If NepaliDate = True And CompanyDateType = "Nepali Date" Then
                    If DDMMType = 0 And DDMMSeprator = 0 Then
                        NOVchFound = Mid(rsstr1.Fields(1).Value, 9, 2) & "-" & Mid(rsstr1.Fields(1).Value, 6, 2) & "-" & Mid(rsstr1.Fields(1).Value, 1, 4)
                    End If
                    If DDMMType = 0 And DDMMSeprator = 1 Then
                        NOVchFound = Mid(rsstr1.Fields(1).Value, 9, 2) & "/" & Mid(rsstr1.Fields(1).Value, 6, 2) & "/" & Mid(rsstr1.Fields(1).Value, 1, 4)
                    End If
                    If DDMMType = 0 And DDMMSeprator = 2 Then
                        NOVchFound = Mid(rsstr1.Fields(1).Value, 9, 2) & "." & Mid(rsstr1.Fields(1).Value, 6, 2) & "." & Mid(rsstr1.Fields(1).Value, 1, 4)
                    End If

                    If DDMMType = 1 And DDMMSeprator = 0 Then
                        NOVchFound = Mid(rsstr1.Fields(1).Value, 6, 2) & "-" & Mid(rsstr1.Fields(1).Value, 9, 2) & "-" & Mid(rsstr1.Fields(1).Value, 1, 4)
                    End If
                    If DDMMType = 1 And DDMMSeprator = 1 Then
                        NOVchFound = Mid(rsstr1.Fields(1).Value, 6, 2) & "/" & Mid(rsstr1.Fields(1).Value, 9, 2) & "/" & Mid(rsstr1.Fields(1).Value, 1, 4)
                    End If
                    If DDMMType = 1 And DDMMSeprator = 2 Then
                        NOVchFound = Mid(rsstr1.Fields(1).Value, 6, 2) & "." & Mid(rsstr1.Fields(1).Value, 9, 2) & "." & Mid(rsstr1.Fields(1).Value, 1, 4)
                    End If

                    If DDMMType = 2 And DDMMSeprator = 0 Then
                        NOVchFound = Mid(rsstr1.Fields(1).Value, 1, 4) & "-" & Mid(rsstr1.Fields(1).Value, 6, 2) & "-" & Mid(rsstr1.Fields(1).Value, 9, 2)
                    End If
                    If DDMMType = 2 And DDMMSeprator = 1 Then
                        NOVchFound = Mid(rsstr1.Fields(1).Value, 1, 4) & "/" & Mid(rsstr1.Fields(1).Value, 6, 2) & "/" & Mid(rsstr1.Fields(1).Value, 9, 2)
                    End If
                    If DDMMType = 2 And DDMMSeprator = 2 Then
                        NOVchFound = Mid(rsstr1.Fields(1).Value, 1, 4) & "." & Mid(rsstr1.Fields(1).Value, 6, 2) & "." & Mid(rsstr1.Fields(1).Value, 9, 2)
                    End If
                End If
            End If
            rsstr1.Close()
        Else

            ' Sets the shared financial-year label from the last two digits of the start year. The
            ' right side adds 1 numerically, so a 2023 start gives "23-24".
            GlobalConntion.CurrentFinYear = Mid(Year(BooksFromDate), 3, 2) & "-" & Mid(Year(BooksFromDate), 3, 2) + 1
            ' FydateTo is the day before the same date one year later, so a start of 1 April 2023
            ' gives 31 March 2024. Both ends are included in the query below.
            FydateTo = DateAdd("d", -1, DateAdd("yyyy", 1, BooksFromDate))

            rssys = New Recordset
            rssys.CursorLocation = adUseClient
            ' This is the same lookup as the unbounded branch, with Dated limited to the year from
            ' BooksFromDate to FydateTo.
            tmpSelectQry = "Select top 1 dated ,NepaliDate  from tran1 where [VchType] = " & MasterVchType & " and  [SeriesCode] = " & SeriesCode & "  and VchNo = '" & Replace(VchNo, "'", "''") & "'  and Dated >= " & KP_DateQry(BooksFromDate, 0) & " and Dated <= " & KP_DateQry(FydateTo, 0) & " order by vchcode desc"
            If rssys.State = adStateOpen Then rssys.Close()
            rssys.Open(tmpSelectQry, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
            ' The formatting below mirrors the unbounded branch, applied to the range-limited row.
            If rssys.RecordCount > 0 Then
                tmpLastDate = rssys.Fields(0).Value
                If DDMMType = 0 And DDMMSeprator = 0 Then
                    NOVchFound = tmpLastDate.ToString("dd'-'MM'-'yyyy")
                End If
                If DDMMType = 0 And DDMMSeprator = 1 Then
                    NOVchFound = tmpLastDate.ToString("dd'/'MM'/'yyyy")
                End If
                If DDMMType = 0 And DDMMSeprator = 2 Then
                    NOVchFound = tmpLastDate.ToString("dd'.'MM'.'yyyy")
                End If

                If DDMMType = 1 And DDMMSeprator = 0 Then
                    NOVchFound = tmpLastDate.ToString("MM'-'dd'-'yyyy")
                End If
                If DDMMType = 1 And DDMMSeprator = 1 Then
                    NOVchFound = tmpLastDate.ToString("MM'/'dd'/'yyyy")
                End If
                If DDMMType = 1 And DDMMSeprator = 2 Then
                    NOVchFound = tmpLastDate.ToString("MM'.'dd'.'yyyy")
                End If
                If DDMMType = 2 And DDMMSeprator = 0 Then
                    NOVchFound = tmpLastDate.ToString("yyyy'-'MM'-'dd")
                End If
                If DDMMType = 2 And DDMMSeprator = 1 Then
                    NOVchFound = tmpLastDate.ToString("yyyy'/'MM'/'dd")
                End If
                If DDMMType = 2 And DDMMSeprator = 2 Then
                    NOVchFound = tmpLastDate.ToString("yyyy'.'MM'.'dd")
                End If

                If NepaliDate = True And CompanyDateType = "Nepali Date" Then
                    If DDMMType = 0 And DDMMSeprator = 0 Then
                        NOVchFound = Mid(rssys.Fields(1).Value, 9, 2) & "-" & Mid(rssys.Fields(1).Value, 6, 2) & "-" & Mid(rssys.Fields(1).Value, 1, 4)
                    End If
                    If DDMMType = 0 And DDMMSeprator = 1 Then
                        NOVchFound = Mid(rssys.Fields(1).Value, 9, 2) & "/" & Mid(rssys.Fields(1).Value, 6, 2) & "/" & Mid(rssys.Fields(1).Value, 1, 4)
                    End If
                    If DDMMType = 0 And DDMMSeprator = 2 Then
                        NOVchFound = Mid(rssys.Fields(1).Value, 9, 2) & "." & Mid(rssys.Fields(1).Value, 6, 2) & "." & Mid(rssys.Fields(1).Value, 1, 4)
                    End If

                    If DDMMType = 1 And DDMMSeprator = 0 Then
                        NOVchFound = Mid(rssys.Fields(1).Value, 6, 2) & "-" & Mid(rssys.Fields(1).Value, 9, 2) & "-" & Mid(rssys.Fields(1).Value, 1, 4)
                    End If
                    If DDMMType = 1 And DDMMSeprator = 1 Then
                        NOVchFound = Mid(rssys.Fields(1).Value, 6, 2) & "/" & Mid(rssys.Fields(1).Value, 9, 2) & "/" & Mid(rssys.Fields(1).Value, 1, 4)
                    End If
                    If DDMMType = 1 And DDMMSeprator = 2 Then
                        NOVchFound = Mid(rssys.Fields(1).Value, 6, 2) & "." & Mid(rssys.Fields(1).Value, 9, 2) & "." & Mid(rssys.Fields(1).Value, 1, 4)
                    End If

                    If DDMMType = 2 And DDMMSeprator = 0 Then
                        NOVchFound = Mid(rssys.Fields(1).Value, 1, 4) & "-" & Mid(rssys.Fields(1).Value, 6, 2) & "-" & Mid(rssys.Fields(1).Value, 9, 2)
                    End If
                    If DDMMType = 2 And DDMMSeprator = 1 Then
                        NOVchFound = Mid(rssys.Fields(1).Value, 1, 4) & "/" & Mid(rssys.Fields(1).Value, 6, 2) & "/" & Mid(rssys.Fields(1).Value, 9, 2)
                    End If
                    If DDMMType = 2 And DDMMSeprator = 2 Then
                        NOVchFound = Mid(rssys.Fields(1).Value, 1, 4) & "." & Mid(rssys.Fields(1).Value, 6, 2) & "." & Mid(rssys.Fields(1).Value, 9, 2)
                    End If
                End If
            End If
            rssys.Close()
        End If

        Return NOVchFound
    End Function
    ''' <summary>
    ''' Checks whether a voucher with this type, series and number is stored on tmpDate. Returns the
    ''' stored Dated value as text when one is found, and "NOVchFound" when none is found or when
    ''' SeriesCode is 0.
    ''' </summary>
    Public Function GetCheckValidDate_ForModify(ByVal MasterVchType As Integer, ByVal SeriesCode As Long, ByVal VchNo As String, Optional ByVal tmpDate As DateTime = #12:00:00 AM#) As String
        Dim NOVchFound As String = "NOVchFound"
        Dim tmpSelectQry As String
        Dim rsstr1 As Recordset
        If SeriesCode = 0 Then Return NOVchFound


        rsstr1 = New Recordset
        rsstr1.CursorLocation = adUseClient
        tmpSelectQry = "Select top 1 dated ,NepaliDate  from tran1 where [VchType] = " & MasterVchType & " and  [SeriesCode] = " & SeriesCode & "  and VchNo = '" & Replace(VchNo, "'", "''") & "' and Dated = " & KP_DateQry(tmpDate, 0) & "  order by vchcode desc"

        If rsstr1.State = adStateOpen Then rsstr1.Close()
        rsstr1.Open(tmpSelectQry, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
        If rsstr1.RecordCount > 0 Then
            ' No format options are applied here, so the Date value is converted to text by the
            ' default conversion for the current culture.
            NOVchFound = rsstr1.Fields(0).Value
        End If
        rsstr1.Close()

        Return NOVchFound
    End Function

End Class
