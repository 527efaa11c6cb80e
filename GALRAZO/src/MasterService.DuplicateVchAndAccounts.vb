' Supports voucher entry by checking whether a voucher or purchase bill number already exists,
' fetching the latest voucher number in a series, and resolving a sale or purchase account from
' configuration records. Every function concatenates a SQL string, opens a new client-side ADODB
' recordset on KP_DBFY_Conn and reads only the first row. Where rows are ordered, ordering by
' vchcode descending makes that first row the most recently created match. When nothing matches,
' each function returns a fixed default: an empty string, "NOVchFound", "Sales" or the code 4. In
' the account lookups, a v1 value of 3 on the configuration row can lead to a second query on
' masterSTPTMultiTax, keyed by the exact IGST, CGST and SGST percentages.
Imports ADODB
Imports System.Math
Imports VB = Microsoft.VisualBasic
Partial Public Class MasterService



    ''' <summary>
    ''' Returns an empty string when there is no clash and a message otherwise. A clash is another
    ''' tran1 row with the same type, series and number inside the one-year window that starts at
    ''' BooksFromDate. Passing the edited voucher's code in ModVchcode keeps that voucher from
    ''' matching itself. A SeriesCode of 0 skips the check entirely.
    ''' </summary>
    Function GetCheckDuplicateVch(ByVal MasterVchType As Integer, ByVal SeriesCode As Long, ByVal VchNo As String, Optional ByRef ModVchcode As Long = 0, Optional ByRef TempDontallow As Long = 0, Optional ByVal BooksFromDate As Date = Nothing, Optional ByRef NepaliDate As Boolean = False) As String
        GetCheckDuplicateVch = ""
        Dim RsVchDupLSeriesChck As ADODB.Recordset
        Dim SqlStr As String
        Dim TBooksToDate As Date

        If SeriesCode = 0 Then
            Exit Function
        End If

        RsVchDupLSeriesChck = New ADODB.Recordset

        ' A client-side cursor gives a real RecordCount, so the RecordCount > 0 tests below can
        ' rely on it instead of getting -1.
        RsVchDupLSeriesChck.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' The window ends the day before the same date next year. For example, BooksFromDate
        ' 01-04-2023 plus one year is 01-04-2024, and one day less gives 31-03-2024.
        TBooksToDate = DateAdd("d", -1, DateAdd("yyyy", 1, BooksFromDate))

        ' Doubling single quotes keeps the voucher number inside its SQL string literal. Both date
        ' bounds are inclusive.
        SqlStr = "Select top 1 dated,NepaliDate ,(select name from master1 where code = tran1.v1) as VchParty ,vchno from tran1 where Vchcode <> " & ModVchcode & " and [VchType] = " & MasterVchType & " and  [SeriesCode] = " & SeriesCode & "  and VchNo = '" & Replace(VchNo, "'", "''") & "'  and Dated >= " & KP_DateQry(BooksFromDate, 0) & " and Dated <= " & KP_DateQry(TBooksToDate, 0) & "    order by vchcode desc"

        If RsVchDupLSeriesChck.State = ObjectStateEnum.adStateOpen Then RsVchDupLSeriesChck.Close()
        RsVchDupLSeriesChck.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        ' The message depends on three things: the calendar (NepaliDate), whether the type is 30,
        ' 36 or 5 (these messages omit the party), and TempDontallow. A TempDontallow of 0 asks
        ' the user to continue; 1 only reports the clash.
        If RsVchDupLSeriesChck.RecordCount > 0 Then
            If NepaliDate = False Then
                If MasterVchType = 30 Or MasterVchType = 36 Or MasterVchType = 5 Then
                    ' Any TempDontallow other than 0 or 1 leaves the result empty even when a
                    ' duplicate row was found.
                    If TempDontallow = 0 Then
                        GetCheckDuplicateVch = "This Voucher No. : " & VB.Trim(RsVchDupLSeriesChck.Fields("vchno").Value) & " , Dated : " & VB.Format(RsVchDupLSeriesChck.Fields("dated").Value, "dd-MM-yyyy") & " already exist. Do you want to Continue ?"
                    End If
                    If TempDontallow = 1 Then
                        GetCheckDuplicateVch = "This Voucher No. : " & VB.Trim(RsVchDupLSeriesChck.Fields("vchno").Value) & " , Dated : " & VB.Format(RsVchDupLSeriesChck.Fields("dated").Value, "dd-MM-yyyy") & " already exist."
                    End If
                Else
                    If TempDontallow = 0 Then
                        GetCheckDuplicateVch = "This Voucher No. : " & VB.Trim(RsVchDupLSeriesChck.Fields("vchno").Value) & " , Dated : " & VB.Format(RsVchDupLSeriesChck.Fields("dated").Value, "dd-MM-yyyy") & " with Party : " & VB.Trim(RsVchDupLSeriesChck.Fields("VchParty").Value) & " already exist. Do you want to Continue ?"
                    End If
                    If TempDontallow = 1 Then
                        GetCheckDuplicateVch = "This Voucher No. : " & VB.Trim(RsVchDupLSeriesChck.Fields("vchno").Value) & " , Dated : " & VB.Format(RsVchDupLSeriesChck.Fields("dated").Value, "dd-MM-yyyy") & " with Party : " & VB.Trim(RsVchDupLSeriesChck.Fields("VchParty").Value) & " already exist."
                    End If
                End If

            ElseIf NepaliDate = True Then
                ' Same type rule as the Gregorian branch, but the date comes from the NepaliDate
                ' column, not from dated.
                If MasterVchType = 30 Or MasterVchType = 36 Or MasterVchType = 5 Then
                    If TempDontallow = 0 Then
                        ' Fields(1) is the NepaliDate column. Characters 9-10, 6-7 and 1-4 are
                        ' reordered to day-month-year. For example, text "2080-05-17" becomes
                        ' "17-05-2080".
                        GetCheckDuplicateVch = "This Voucher No. : " & VB.Trim(RsVchDupLSeriesChck.Fields("vchno").Value) & " , Dated : " & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 9, 2) & "-" & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 6, 2) & "-" & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 1, 4) & " already exist. Do you want to Continue ?"
                    End If
                    If TempDontallow = 1 Then
                        GetCheckDuplicateVch = "This Voucher No. : " & VB.Trim(RsVchDupLSeriesChck.Fields("vchno").Value) & " , Dated : " & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 9, 2) & "-" & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 6, 2) & "-" & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 1, 4) & " already exist."
                    End If
                Else
                    If TempDontallow = 0 Then
                        GetCheckDuplicateVch = "This Voucher No. : " & VB.Trim(RsVchDupLSeriesChck.Fields("vchno").Value) & " , Dated : " & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 9, 2) & "-" & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 6, 2) & "-" & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 1, 4) & " with Party : " & VB.Trim(RsVchDupLSeriesChck.Fields("VchParty").Value) & " already exist. Do you want to Continue ?"
                    End If
                    If TempDontallow = 1 Then
                        GetCheckDuplicateVch = "This Voucher No. : " & VB.Trim(RsVchDupLSeriesChck.Fields("vchno").Value) & " , Dated : " & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 9, 2) & "-" & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 6, 2) & "-" & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 1, 4) & " with Party : " & VB.Trim(RsVchDupLSeriesChck.Fields("VchParty").Value) & " already exist."
                    End If
                End If

            End If
        End If

    End Function

    ''' <summary>
    ''' Matches on PurcBillNo and on party code v1, not on VchNo, so the same bill number from a
    ''' different party is not a clash. A match always yields a "Do you want to Continue ?" message.
    ''' Vchcode excludes the voucher being edited.
    ''' </summary>
    Function GetCheckDuplicateGSTPurchaseVch(ByVal MasterVchType As Integer, ByVal SeriesCode As Long, ByVal VchNo As String, ByVal PartyCode As Long, Optional ByVal Vchcode As Long = 0, Optional ByRef NepaliDate As Boolean = False) As String
        GetCheckDuplicateGSTPurchaseVch = ""
        Dim RsVchDupLSeriesChck As ADODB.Recordset
        Dim SqlStr As String


        If SeriesCode = 0 Then
            Exit Function
        End If

        RsVchDupLSeriesChck = New ADODB.Recordset

        RsVchDupLSeriesChck.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' There is no date filter, so a matching bill from any period counts as a duplicate.
        SqlStr = "Select top 1 dated,NepaliDate ,(select name from master1 where code = tran1.v1) as VchParty ,vchno from tran1 where [VchType] = " & MasterVchType & " and  [SeriesCode] = " & SeriesCode & "  and PurcBillNo = '" & Replace(VchNo, "'", "''") & "' and v1 = " & PartyCode & " and vchcode <> " & Vchcode & " order by vchcode desc"

        If RsVchDupLSeriesChck.State = ObjectStateEnum.adStateOpen Then RsVchDupLSeriesChck.Close()
        RsVchDupLSeriesChck.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        If RsVchDupLSeriesChck.RecordCount > 0 Then
            If NepaliDate = False Then
                GetCheckDuplicateGSTPurchaseVch = "This Voucher No. : " & VB.Trim(RsVchDupLSeriesChck.Fields("vchno").Value) & " , Dated : " & VB.Format(RsVchDupLSeriesChck.Fields("dated").Value, "dd-MM-yyyy") & " with Party : " & VB.Trim(RsVchDupLSeriesChck.Fields("VchParty").Value) & " already exist. Do you want to Continue ?"
            ElseIf NepaliDate = True Then
                GetCheckDuplicateGSTPurchaseVch = "This Voucher No. : " & VB.Trim(RsVchDupLSeriesChck.Fields("vchno").Value) & " , Dated : " & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 9, 2) & "-" & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 6, 2) & "-" & VB.Mid(RsVchDupLSeriesChck.Fields(1).Value, 1, 4) & " with Party : " & VB.Trim(RsVchDupLSeriesChck.Fields("VchParty").Value) & " already exist. Do you want to Continue ?"

            End If

        End If

    End Function

    ''' <summary>
    ''' Returns the voucher number of the highest vchcode for the type and series. That is the last
    ''' one entered, which is not necessarily the largest number. Returns "NOVchFound" when
    ''' SeriesCode is 0 or no voucher exists.
    ''' </summary>
    Function GetLastVchNo_Series(ByVal MasterVchType As Integer, ByVal SeriesCode As Long, Optional ByRef DDMMType As Integer = 0, Optional ByRef DDMMSeprator As Integer = 0, Optional ByRef BooksFromDate As Date = Nothing) As String
        GetLastVchNo_Series = "NOVchFound"
        Dim RsLastVchNo As ADODB.Recordset
        Dim SqlStr As String
        Dim TBooksToDate As Date
        Dim Rs As ADODB.Recordset
        Dim Qry As String


        If SeriesCode = 0 Then
            Exit Function
        End If


        ' A BooksFromDate left at its default searches across all dates. Otherwise the search is
        ' limited to the same one-year window used by GetCheckDuplicateVch.
        If BooksFromDate = Nothing Then
            RsLastVchNo = New ADODB.Recordset
            RsLastVchNo.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            SqlStr = "Select top 1 Vchno  from tran1 where [VchType] = " & MasterVchType & " and  [SeriesCode] = " & SeriesCode & "    order by vchcode desc"
            If RsLastVchNo.State = ObjectStateEnum.adStateOpen Then RsLastVchNo.Close()
            RsLastVchNo.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If RsLastVchNo.RecordCount > 0 Then
                GetLastVchNo_Series = RsLastVchNo.Fields(0).Value
            End If

        Else
            ' Sets CurrentFinYear as a side effect, for use outside this function. The two-digit
            ' year string is converted to a number before adding 1. For example, 2023 gives "23"
            ' and 23 + 1 = 24, so the result is "23-24".
            CurrentFinYear = VB.Mid(Year(BooksFromDate), 3, 2) & "-" & (VB.Mid(Year(BooksFromDate), 3, 2) + 1)
            TBooksToDate = DateAdd("d", -1, DateAdd("yyyy", 1, BooksFromDate))

            Rs = New ADODB.Recordset
            Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Qry = "Select top 1 Vchno  from tran1 where [VchType] = " & MasterVchType & " and  [SeriesCode] = " & SeriesCode & " and Dated >= " & KP_DateQry(BooksFromDate, 0) & " and Dated <= " & KP_DateQry(TBooksToDate, 0) & "   order by vchcode desc"
            If Rs.State = ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(Qry, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 Then
                GetLastVchNo_Series = Rs.Fields(0).Value
            End If

        End If
    End Function


    ''' <summary>
    ''' Returns an account name, or "Sales" when no row is found or the name is null. ConfigType
    ''' chooses the record and column. 0 reads v2 of the STPT record. 1 reads v34 of the item. 2
    ''' reads v2 of the item group. 3 reads v3 of the category for voucher type 9, otherwise v4.
    ''' </summary>
    Function GetSalePurchaseAccFromConfig(ByVal ItemCode As Long, ByVal ItemGrpCode As Long, ByVal STPTCode As Long, ByVal MCCode As Long, ByVal ConfigType As Integer, Optional ByVal IGSTTaxPer As Double = 0, Optional ByVal CGSTTaxPer As Double = 0, Optional ByVal SGSTTaxPer As Double = 0, Optional Vchtype As Long = 2) As String
        GetSalePurchaseAccFromConfig = "Sales"
        Dim [Type] As Integer = 0
        Dim Rs As ADODB.Recordset
        Dim Qry As String

        Rs = New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' Kept as the query when ConfigType is outside 0 to 3, so those values behave like the
        ' STPT lookup.
        Qry = "Select  (Select name from master1 where code = m.v2) as SalePurAcc ,v1  from Master1 as m where code = " & STPTCode & ""
        If ConfigType = 0 Then '''For STPT
            Qry = "Select  (Select name from master1 where code = m.v2) as SalePurAcc ,v1  from Master1 as m where code = " & STPTCode & ""
        ElseIf ConfigType = 1 Then '''For item
            Qry = "Select  (Select name from master1 where code = m.v34) as SalePurAcc ,v1  from Master1 as m where code = " & ItemCode & ""
        ElseIf ConfigType = 2 Then '''For Item group
            Qry = "Select  (Select name from master1 where code = m.v2) as SalePurAcc ,v1  from Master1 as m where code = " & ItemGrpCode & ""
        ElseIf ConfigType = 3 Then   ''''For Item category
            If Vchtype = 9 Then
                Qry = "Select  (Select name from master1 where code = m.v3) as SalePurAcc ,v1  from Master1 as m where code = " & MCCode & ""
            Else
                Qry = "Select  (Select name from master1 where code = m.v4) as SalePurAcc ,v1  from Master1 as m where code = " & MCCode & ""
            End If
        End If
        If Rs.State = ObjectStateEnum.adStateOpen Then Rs.Close()
        Rs.Open(Qry, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            If IsDBNull(Rs.Fields(0).Value) = False Then
                GetSalePurchaseAccFromConfig = Rs.Fields(0).Value
            End If
            ' The config row's v1 is held in [Type] to decide below whether the multi-tax table
            ' applies.
            [Type] = Rs.Fields(1).Value
        End If
        ' Only an STPT lookup (ConfigType 0) whose v1 is 3 goes on to the multi-tax table. For
        ' other config types, the first name stands even when their v1 is 3.
        If [Type] = 3 Then
            If Rs.State = ObjectStateEnum.adStateOpen Then Rs.Close()
            If ConfigType = 0 Then
                ' The percentages must match exactly. For example, IGST 0, CGST 9 and SGST 9 only
                ' finds a row stored with those three values. If no row matches, the name from the
                ' first lookup is kept.
                Qry = "SELECT  (Select name from master1 where code = m.SaleAcc) as  SalePurAcc from masterSTPTMultiTax  as m where mastercode = " & STPTCode & " and IGSTPer = " & IGSTTaxPer & "  and SGSTPer = " & SGSTTaxPer & " and CGSTPer = " & CGSTTaxPer & " "
                If Rs.State = ObjectStateEnum.adStateOpen Then Rs.Close()
                Rs.Open(Qry, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                If Rs.RecordCount > 0 Then
                    GetSalePurchaseAccFromConfig = Rs.Fields(0).Value
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Same selection as GetSalePurchaseAccFromConfig, but returns the account code rather than its
    ''' name. The default is 4 when no configuration row is found.
    ''' </summary>
    Function GetSalePurchaseAcc_Code_FromConfig(ByVal ItemCode As Long, ByVal ItemGrpCode As Long, ByVal STPTCode As Long, ByVal MCCode As Long, ByVal ConfigType As Integer, Optional ByVal IGSTTaxPer As Double = 0, Optional ByVal CGSTTaxPer As Double = 0, Optional ByVal SGSTTaxPer As Double = 0, Optional Vchtype As Long = 2) As Long
        GetSalePurchaseAcc_Code_FromConfig = 4
        Dim [Type] As Integer = 0
        Dim Rs As ADODB.Recordset
        Dim Qry As String

        Rs = New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Qry = "Select  v2,v1 as SalePurAcc   from Master1 as m where code = " & STPTCode & ""
        If ConfigType = 0 Then '''For STPT
            Qry = "Select  v2,v1 as SalePurAcc   from Master1 as m where code = " & STPTCode & ""
        ElseIf ConfigType = 1 Then '''For item
            Qry = "Select  v34,v1 as SalePurAcc   from Master1 as m where code = " & ItemCode & ""
        ElseIf ConfigType = 2 Then '''For Item group
            Qry = "Select  v2,v1 as SalePurAcc   from Master1 as m where code = " & ItemGrpCode & ""
        ElseIf ConfigType = 3 Then   ''''For Item category
            If Vchtype = 9 Then
                Qry = "Select  v3,v1 as SalePurAcc   from Master1 as m where code = " & MCCode & ""
            Else
                Qry = "Select  v4,v1 as SalePurAcc   from Master1 as m where code = " & MCCode & ""
            End If
        End If


        If Rs.State = ObjectStateEnum.adStateOpen Then Rs.Close()
        Rs.Open(Qry, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            ' The first column is the configured account code from v2, v34, v3 or v4, chosen by
            ' ConfigType. The second column, aliased SalePurAcc, is v1 and is used only as the
            ' type flag.
            GetSalePurchaseAcc_Code_FromConfig = Rs.Fields(0).Value
            [Type] = Rs.Fields(1).Value
        End If
        ' The first recordset is closed before the branch, so the Open below starts on a closed
        ' recordset.
        If Rs.State = ObjectStateEnum.adStateOpen Then Rs.Close()
        If [Type] = 3 Then
            If ConfigType = 0 Then
                ' Reads the SaleAcc code for the exact tax combination. Without a match, the code
                ' from the first lookup stays.
                Qry = "SELECT  SaleAcc as  SalePurAcc from masterSTPTMultiTax  as m where mastercode = " & STPTCode & " and IGSTPer = " & IGSTTaxPer & "  and SGSTPer = " & SGSTTaxPer & " and CGSTPer = " & CGSTTaxPer & " "
                If Rs.State = ObjectStateEnum.adStateOpen Then Rs.Close()
                Rs.Open(Qry, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                If Rs.RecordCount > 0 Then
                    GetSalePurchaseAcc_Code_FromConfig = Rs.Fields(0).Value
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns an account name, or an empty string when nothing resolves. For voucher types 4 and
    ''' 11, the first query takes the name from v5 of the category record. Then, for ConfigType 0,
    ''' the multi-tax SaleAcc name replaces it whenever a matching tax row exists; unlike the
    ''' functions above, this happens without checking v1.
    ''' </summary>
    Function GetPureAccMCAccFromConfig(ByVal ItemCode As Long, ByVal ItemGrpCode As Long, ByVal STPTCode As Long, ByVal MCCode As Long, ByVal ConfigType As Integer, Optional ByVal IGSTTaxPer As Double = 0, Optional ByVal CGSTTaxPer As Double = 0, Optional ByVal SGSTTaxPer As Double = 0, Optional Vchtype As Long = 2) As String
        ' With this in force, a failing Open or field read is passed over and the result keeps its
        ' last assigned value.
        On Error Resume Next
        GetPureAccMCAccFromConfig = ""
        Dim Rs As ADODB.Recordset
        Dim Qry As String = ""

        ' For any other voucher type Qry stays empty. The Open below then fails without stopping
        ' the function, and the result stays empty unless the ConfigType 0 lookup succeeds.
        If Vchtype = 4 Or Vchtype = 11 Then
            Qry = "Select  (Select name from master1 where code = m.v5) as SalePurAcc   from Master1 as m where code = " & MCCode & ""
        End If

        Rs = New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        If Rs.State = ObjectStateEnum.adStateOpen Then Rs.Close()
        Rs.Open(Qry, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            GetPureAccMCAccFromConfig = Rs.Fields(0).Value
        End If
        ' For ConfigType other than 0, Qry is unchanged, so the first query runs again and gives
        ' the same value.
        If ConfigType = 0 Then '''For STPT
            Qry = "SELECT  (Select name from master1 where code = m.SaleAcc) as  SalePurAcc from masterSTPTMultiTax  as m where mastercode = " & STPTCode & " and IGSTPer = " & IGSTTaxPer & "  and SGSTPer = " & SGSTTaxPer & " and CGSTPer = " & CGSTTaxPer & " "
        End If

        If Rs.State = ObjectStateEnum.adStateOpen Then Rs.Close()
        Rs.Open(Qry, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            GetPureAccMCAccFromConfig = Rs.Fields(0).Value
        End If
    End Function

End Class
