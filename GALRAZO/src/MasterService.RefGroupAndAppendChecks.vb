' Looks up values for vouchers, accounts and masters through ADO recordsets on the shared
' connection KP_DBFY_Conn, and returns a fixed fallback when nothing matches. Every function
' follows the same pattern: it builds SQL text, opens a client-side recordset, and reads only the
' first row's first or named field. Client-side cursors are used so that RecordCount gives a real
' row count to test before a field is read. Callers can tell a miss apart by its fallback: 1 for a
' rate, 0 for codes and limits, "NOVchFound" for a voucher code, an empty string for an account
' name, and False for the checks.
Imports ADODB

Partial Public Class MasterService
    ''' <summary>
    ''' Returns the StdRate of the newest currencyconver row for the master that is dated on or
    ''' before tmpVchDate. It returns 1 when MasterCode is 0 or when no rate is dated on or before
    ''' that day, so amounts stay unconverted.
    ''' </summary>
    Public Function GetCurrencyConverRate(ByVal MasterCode As Long, Optional ByVal tmpVchDate As Date = #12:00:00 AM#) As Double
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$
        GetCurrencyConverRate = 1
        If MasterCode = 0 Then Exit Function
        MyRef_Rec = New ADODB.Recordset
        MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' Sorting by date descending with top 1 selects the latest rate that is not after the
        ' voucher date. For example, with rates dated the 1st and the 10th and a voucher on the
        ' 5th, the rate from the 1st is returned.
        SQLQuery = "select top 1 StdRate from currencyconver  where MasterCode = " & MasterCode & " and date <= " & KP_DateQry(tmpVchDate) & " order by date desc "
        If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

        MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                        ADODB.LockTypeEnum.adLockOptimistic)

        If MyRef_Rec.RecordCount > 0 Then GetCurrencyConverRate = MyRef_Rec.Fields(0).Value
    End Function

    ''' <summary>
    ''' Finds the voucher code for a voucher number within a series, type and exact date. It returns
    ''' "NOVchFound" when SeriesCode is 0 or no row matches. When BooksFromDate is left at its
    ''' default, which equals Date.MinValue, the search is not limited to a books year.
    ''' </summary>
    Public Function GetVchCode_Series(ByVal MasterVchType As Integer, ByVal SeriesCode As Long, ByVal VchNo As String, Optional ByVal tmpDate As Date = #12:00:00 AM#, Optional ByRef BooksFromDate As Date = #12:00:00 AM#) As String
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$
        ' This sentinel string is returned unchanged on every miss, so callers compare against it
        ' instead of testing for an empty string.
        GetVchCode_Series = "NOVchFound"
        If SeriesCode = 0 Then Exit Function
        If BooksFromDate = Date.MinValue Then
            ' Replace doubles single quotes so a voucher number such as O'1 stays inside the SQL
            ' string literal. If several rows match, ordering by vchcode descending returns the
            ' highest code.
            SQLQuery = "Select top 1 Vchcode  from tran1 " & _
            "where [VchType] = " & MasterVchType & " and " & _
            " [SeriesCode] = " & SeriesCode & "  and VchNo = '" & Replace(VchNo, "'", "''") & "'  and Dated = " & KP_DateQry(tmpDate) & "     order by vchcode desc"

            MyRef_Rec = New ADODB.Recordset
            MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

            MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                            ADODB.LockTypeEnum.adLockOptimistic)

            If MyRef_Rec.RecordCount > 0 Then GetVchCode_Series = MyRef_Rec.Fields(0).Value
        Else
            ' Sets the shared CurrentFinYear as a side effect of the call. The + binds tighter
            ' than &, so the year's last two digits are added to 1 as numbers: a year ending in 23
            ' gives "23" & "-" & 24, which is "23-24".
            CurrentFinYear = Mid(Microsoft.VisualBasic.Year(BooksFromDate), 3, 2) & "-" & Mid(Microsoft.VisualBasic.Year(BooksFromDate), 3, 2) + 1
            ' ToDate is one year after BooksFromDate minus one day, so the range covers exactly
            ' twelve months. Dated must still equal tmpDate, so a tmpDate outside that range
            ' yields "NOVchFound".
            Dim ToDate As Date = DateAdd("d", -1, DateAdd("yyyy", 1, BooksFromDate))
            SQLQuery = "Select top 1 Vchcode  from tran1 " & _
            "where [VchType] = " & MasterVchType & " and " & _
            " [SeriesCode] = " & SeriesCode & "  and VchNo = '" & Replace(VchNo, "'", "''") & "'  and Dated = " & KP_DateQry(tmpDate) & " and Dated >= " & KP_DateQry(BooksFromDate) & " and Dated <= " & KP_DateQry(ToDate) & "    order by vchcode desc"

            MyRef_Rec = New ADODB.Recordset
            MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

            MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                            ADODB.LockTypeEnum.adLockOptimistic)

            If MyRef_Rec.RecordCount > 0 Then GetVchCode_Series = MyRef_Rec.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Returns the SeriesCode of the tran1 row with the given vchcode, or 0 when no such row
    ''' exists.
    ''' </summary>
    Public Function GetVchCode2SeriesCode(ByVal Vchcode As Long) As Long
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$
        GetVchCode2SeriesCode = 0
        SQLQuery = "Select top 1 SeriesCode  from tran1 where [vchcode] = " & Vchcode & ""
        MyRef_Rec = New ADODB.Recordset
        MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

        MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                        ADODB.LockTypeEnum.adLockOptimistic)

        If MyRef_Rec.RecordCount > 0 Then GetVchCode2SeriesCode = MyRef_Rec.Fields(0).Value
    End Function

    Public Function GetSecondLineAccount(ByVal MasterVchType As Integer) As String
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$
        GetSecondLineAccount = ""
        MyRef_Rec = New ADODB.Recordset
        MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        SQLQuery = "Select top 1 MasterCode1  from tran2 where [VchType] = " & MasterVchType & " and " & _
                " [SrNo] = 2  order by vchcode desc"
        If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

        MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                        ADODB.LockTypeEnum.adLockOptimistic)
        If MyRef_Rec.RecordCount > 0 Then
            If Not IsDBNull(MyRef_Rec.Fields(0).Value) Then
                GetSecondLineAccount = MasterCode2Name(MyRef_Rec.Fields(0).Value)
            Else
                GetSecondLineAccount = ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the v8 column of the master1 row, or 0 when the code has no row. Without top 1, only
    ''' the first returned row is read.
    ''' </summary>
    Public Function MasterCode2RefGrp(ByVal Master_Code As Long) As Long
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$
        MasterCode2RefGrp = 0
        SQLQuery = "Select v8  from master1 where [code] = " & Master_Code & ""
        MyRef_Rec = New ADODB.Recordset
        MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

        MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                        ADODB.LockTypeEnum.adLockOptimistic)

        If MyRef_Rec.RecordCount > 0 Then MasterCode2RefGrp = MyRef_Rec.Fields(0).Value
    End Function

    ''' <summary>
    ''' Picks a limit column by voucher type: v7 for types 9 and 3, and v6 for types 2 and 10. Any
    ''' other type returns 0 even when the master row exists, and a missing row also gives 0.
    ''' </summary>
    Public Function MasterCode2RefGrpSaleLimit(ByVal Master_Code As Long, ByVal Vchtype As Long) As Double
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$
        MasterCode2RefGrpSaleLimit = 0
        MyRef_Rec = New ADODB.Recordset
        MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        SQLQuery = "Select v7,v6  from master1 where [code] = " & Master_Code & ""
        If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

        MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                        ADODB.LockTypeEnum.adLockOptimistic)

        If MyRef_Rec.RecordCount > 0 Then
            If Vchtype = 9 Or Vchtype = 3 Then
                MasterCode2RefGrpSaleLimit = MyRef_Rec.Fields("v7").Value
            ElseIf Vchtype = 2 Or Vchtype = 10 Then
                MasterCode2RefGrpSaleLimit = MyRef_Rec.Fields("v6").Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Reads v6, the same column that MasterCode2RefGrpSaleLimit uses for types 2 and 10, and
    ''' returns 0 when no row matches.
    ''' </summary>
    Public Function MasterCode2RefGrpPurchaseLimit(ByVal Master_Code As Long) As Double
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$
        MasterCode2RefGrpPurchaseLimit = 0
        MyRef_Rec = New ADODB.Recordset
        MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        SQLQuery = "Select v6  from master1 where [code] = " & Master_Code & ""
        If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

        MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                        ADODB.LockTypeEnum.adLockOptimistic)

        If MyRef_Rec.RecordCount > 0 Then MasterCode2RefGrpPurchaseLimit = MyRef_Rec.Fields(0).Value
    End Function

    ''' <summary>
    ''' Returns the ParentGrp of the master row, or 0 when the code is not found.
    ''' </summary>
    Public Function MasterCode2ParGrpCode(ByVal Master_Code As Long) As Long
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$
        MasterCode2ParGrpCode = 0
        MyRef_Rec = New ADODB.Recordset
        MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        SQLQuery = "Select ParentGrp  from master1 where [code] = " & Master_Code & ""
        If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

        MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                        ADODB.LockTypeEnum.adLockOptimistic)

        If MyRef_Rec.RecordCount > 0 Then MasterCode2ParGrpCode = MyRef_Rec.Fields(0).Value
    End Function

    ''' <summary>
    ''' Returns master1.V1 for the given code, or 0 when the code is not found.
    ''' </summary>
    Public Function MasterWorkerCode2AccountCode(ByVal Master_Code As Long) As Long
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$
        MasterWorkerCode2AccountCode = 0
        MyRef_Rec = New ADODB.Recordset
        MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        SQLQuery = "Select V1  from master1 where [code] = " & Master_Code & ""
        If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

        MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                        ADODB.LockTypeEnum.adLockOptimistic)

        If MyRef_Rec.RecordCount > 0 Then MasterWorkerCode2AccountCode = MyRef_Rec.Fields(0).Value
    End Function
    ''' <summary>
    ''' Returns master1.V4 for the given code, or 0 when the code is not found.
    ''' </summary>
    Public Function MasterProcessCode2AccountCode(ByVal Master_Code As Long) As Long
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$
        MasterProcessCode2AccountCode = 0
        MyRef_Rec = New ADODB.Recordset
        MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        SQLQuery = "Select V4  from master1 where [code] = " & Master_Code & ""
        If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

        MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                        ADODB.LockTypeEnum.adLockOptimistic)

        If MyRef_Rec.RecordCount > 0 Then MasterProcessCode2AccountCode = MyRef_Rec.Fields(0).Value
    End Function

    ''' <summary>
    ''' Sums all MasterOpening amounts for the master and tests their sign against the nature. "D"
    ''' is true only for a negative total and "C" only for a positive total. A zero total, any other
    ''' nature, or a master with no openings returns False. For example, amounts 100 and -250 sum to
    ''' -150, which is True for "D" and False for "C".
    ''' </summary>
    Public Function CheckAdjustment_Ref(ByVal Master_Code As Long, ByVal Nature_Type As String, Optional ByRef Vchcode As Long = 0) As Boolean
        CheckAdjustment_Ref = False
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$

        SQLQuery = "SELECT SUM(amount) as RefAmt FROM MasterOpening where  masterCode = " & Master_Code & " "


        MyRef_Rec = New ADODB.Recordset
        MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

        MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                        ADODB.LockTypeEnum.adLockOptimistic)

        ' A SUM without GROUP BY always returns one row, so RecordCount is 1 even with no matching
        ' rows. In that case the sum is NULL, and the IsDBNull checks turn it into False.
        If MyRef_Rec.RecordCount > 0 Then
            If Nature_Type = "D" And Not IsDBNull(MyRef_Rec.Fields("RefAmt").Value) Then
                If MyRef_Rec.Fields("RefAmt").Value < 0 Then
                    CheckAdjustment_Ref = True
                End If
            ElseIf Nature_Type = "C" And Not IsDBNull(MyRef_Rec.Fields("RefAmt").Value) Then
                If MyRef_Rec.Fields("RefAmt").Value > 0 Then
                    CheckAdjustment_Ref = True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Uses the same opening sum as CheckAdjustment_Ref, but the result for "C" or "D" does not
    ''' depend on the sign. It is True whenever at least one opening exists, so a sum of -150 with
    ''' "C" gives True. It is False only when the sum is NULL or the nature is neither "C" nor "D".
    ''' </summary>
    Public Function CheckAppend_Ref(ByVal Master_Code As Long, ByVal Nature_Type As String, Optional ByRef Vchcode As Long = 0) As Boolean
        CheckAppend_Ref = False
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$

        SQLQuery = "SELECT SUM(amount) as RefAmt FROM MasterOpening where  masterCode = " & Master_Code & " "


        MyRef_Rec = New ADODB.Recordset
        MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

        MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                        ADODB.LockTypeEnum.adLockOptimistic)

        If MyRef_Rec.RecordCount > 0 Then
            If Nature_Type = "C" And Not IsDBNull(MyRef_Rec.Fields("RefAmt").Value) Then
                CheckAppend_Ref = True
                If MyRef_Rec.Fields("RefAmt").Value > 0 Then
                    CheckAppend_Ref = True
                End If
            ElseIf Nature_Type = "D" And Not IsDBNull(MyRef_Rec.Fields("RefAmt").Value) Then
                CheckAppend_Ref = True
                If MyRef_Rec.Fields("RefAmt").Value < 0 Then
                    CheckAppend_Ref = True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Groups BatchDetails rows for the master by BatchNo, producing one quantity total per batch.
    ''' It returns False when the master has no batches, because the grouped query then returns no
    ''' rows.
    ''' </summary>
    Public Function CheckBatchAppend(ByVal Master_Code As Long, Optional ByRef Vchcode As Long = 0) As Boolean
        CheckBatchAppend = False
        Dim MyRef_Rec As ADODB.Recordset
        Dim SQLQuery$

        SQLQuery = "SELECT SUM(MainQty) as RefMainQty FROM BatchDetails where  masterCode2 = " & Master_Code & "  group by BatchNo"

        MyRef_Rec = New ADODB.Recordset
        MyRef_Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If MyRef_Rec.State = 1 Then MyRef_Rec.Close()

        MyRef_Rec.Open(SQLQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset,
                        ADODB.LockTypeEnum.adLockOptimistic)

        ' Only the first group returned is examined. The result is True when that batch's total
        ' MainQty is positive, and other batches do not affect it.
        If MyRef_Rec.RecordCount > 0 Then
            If Not IsDBNull(MyRef_Rec.Fields("RefMainQty").Value) Then
                If MyRef_Rec.Fields("RefMainQty").Value > 0 Then
                    CheckBatchAppend = True
                End If
            End If
        End If
    End Function
End Class
