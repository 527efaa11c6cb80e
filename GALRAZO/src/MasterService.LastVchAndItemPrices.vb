' Looks up values from earlier vouchers so a voucher screen can prefill or check its fields: the
' last date and number in a series, a party's or any party's last discount and markup for an item,
' an item's minimum purchase and sale price, and whether an item or setting is already in use.
' Each function puts the numeric codes straight into its SQL text, opens a client-side recordset
' on KP_DBFY_Conn, and returns a default prepared before the query when no row or a null value
' comes back. The two minimum-price functions also reuse the shared KP_DB_Rs recordset on
' KP_DB_Conn, closing it first when open, so each call replaces whatever that recordset last held.
Imports System.Drawing.Printing

Partial Public Class MasterService
    
    ''' <summary>
    ''' Returns True only when master1 has a row whose code is the series code. On a hit, a blank or
    ''' whitespace-only VchNo makes DuplicateWarning the row's v5 value as an Integer, and any other
    ''' VchNo makes it 100. With no row, DuplicateWarning keeps what the caller passed and the
    ''' result is False.
    ''' </summary>
    Public Function GetBlankVchWarning(ByVal SelectVchSeriesCode As Long, ByRef VchNo As String, Optional ByRef DuplicateWarning As Integer = 0) As Boolean
        Dim bl As Boolean = False
        Dim rs As New ADODB.Recordset
        Dim str As String
        ' A client-side cursor makes ADO fill RecordCount, and every function here tests
        ' RecordCount > 0 to decide whether a row came back.
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        str = "select top 1 v5  as WarnMsg from master1 where code = " & SelectVchSeriesCode & "   "
        If rs.State = 1 Then rs.Close()
        rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            bl = True
            ' Trim makes a number made only of spaces count as blank, so it takes the stored value
            ' rather than 100.
            If Trim(VchNo) = "" Then  'Blank Msg
                DuplicateWarning = CType(rs.Fields("WarnMsg").Value, Integer)
            Else
                DuplicateWarning = 100
            End If
        End If
        Return bl
    End Function

    ''' <summary>
    ''' Returns whichever is later, the books start date or the latest dated among the series'
    ''' vouchers in tran1, as dd-MM-yyyy. A series whose newest voucher is older than the books
    ''' start, or whose dated is null, gives the books start date.
    ''' </summary>
    Public Function GetLastVchDate(ByVal SelectVchSeriesCode As Long, ByVal BooksFromDate As Date) As String
        ' Preset so that a series with no vouchers returns the books start date.
        Dim str As String = Format(BooksFromDate, "dd-MM-yyyy")
        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Str1 = "Select top 1 dated  from tran1 where  SeriesCode = " & SelectVchSeriesCode & " order by dated desc"
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs(0).Value) Then
                ' Only a voucher dated on or after the books start replaces the start date.
                If rs(0).Value < BooksFromDate Then
                    str = Format(BooksFromDate, "dd-MM-yyyy")
                Else
                    str = Format(rs(0).Value, "dd-MM-yyyy")
                End If
            Else
                str = Format(BooksFromDate, "dd-MM-yyyy")
            End If
        End If

        Return str
    End Function
    ''' <summary>
    ''' DDMMType 0 puts the day first and 1 puts the month first. DDMMSeprator 0, 1 and 2 pick '-',
    ''' '/' and '.', so type 1 with separator 2 gives MM.dd.yyyy. Unlike GetLastVchDate, the latest
    ''' voucher date is returned even when it falls before the books start.
    ''' </summary>
    Public Function GetLastVchDateDDMM(ByVal SelectVchSeriesCode As Long, ByVal BooksFromDate As Date, Optional ByRef DDMMType As Integer = 0, Optional ByRef DDMMSeprator As Integer = 0) As String
        Dim str As String

        If DDMMType = 0 And DDMMSeprator = 0 Then
            ' The separators are quoted so .NET writes them literally; an unquoted '/' would
            ' become the current culture's date separator.
            str = BooksFromDate.ToString("dd'-'MM'-'yyyy")
        End If
        If DDMMType = 0 And DDMMSeprator = 1 Then
            str = BooksFromDate.ToString("dd'/'MM'/'yyyy")
        End If
        If DDMMType = 0 And DDMMSeprator = 2 Then
            str = BooksFromDate.ToString("dd'.'MM'.'yyyy")
        End If

        If DDMMType = 1 And DDMMSeprator = 0 Then
            str = BooksFromDate.ToString("MM'-'dd'-'yyyy")
        End If
        If DDMMType = 1 And DDMMSeprator = 1 Then
            str = BooksFromDate.ToString("MM'/'dd'/'yyyy")
        End If
        If DDMMType = 1 And DDMMSeprator = 2 Then
            str = BooksFromDate.ToString("MM'.'dd'.'yyyy")
        End If

        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Str1 = "Select top 1 dated  from tran1 where  SeriesCode = " & SelectVchSeriesCode & " order by dated desc"
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)

        ' This is used only when the format options matched none of the cases above. Then, with no
        ' voucher in the series, the result is today's date as dd-MM-yyyy.
        If str Is Nothing Then str = Now.ToString("dd'-'MM'-'yyyy")
        ' When the format options matched no case and a voucher exists, no branch below changes
        ' str, so the result is still today's date.
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs(0).Value) Then
                ' BooksFromDate is passed ByVal, so overwriting it only changes this call's copy,
                ' and the same six format branches can then format the voucher date.
                BooksFromDate = rs(0).Value
                If DDMMType = 0 And DDMMSeprator = 0 Then
                    str = BooksFromDate.ToString("dd'-'MM'-'yyyy")
                End If
                If DDMMType = 0 And DDMMSeprator = 1 Then
                    str = BooksFromDate.ToString("dd'/'MM'/'yyyy")
                End If
                If DDMMType = 0 And DDMMSeprator = 2 Then
                    str = BooksFromDate.ToString("dd'.'MM'.'yyyy")
                End If

                If DDMMType = 1 And DDMMSeprator = 0 Then
                    str = BooksFromDate.ToString("MM'-'dd'-'yyyy")
                End If
                If DDMMType = 1 And DDMMSeprator = 1 Then
                    str = BooksFromDate.ToString("MM'/'dd'/'yyyy")
                End If
                If DDMMType = 1 And DDMMSeprator = 2 Then
                    str = BooksFromDate.ToString("MM'.'dd'.'yyyy")
                End If

            Else
                ' A null dated falls back to the books start date in the chosen format, the same
                ' text preset before the query.
                If DDMMType = 0 And DDMMSeprator = 0 Then
                    str = BooksFromDate.ToString("dd'-'MM'-'yyyy")
                End If
                If DDMMType = 0 And DDMMSeprator = 1 Then
                    str = BooksFromDate.ToString("dd'/'MM'/'yyyy")
                End If
                If DDMMType = 0 And DDMMSeprator = 2 Then
                    str = BooksFromDate.ToString("dd'.'MM'.'yyyy")
                End If

                If DDMMType = 1 And DDMMSeprator = 0 Then
                    str = BooksFromDate.ToString("MM'-'dd'-'yyyy")
                End If
                If DDMMType = 1 And DDMMSeprator = 1 Then
                    str = BooksFromDate.ToString("MM'/'dd'/'yyyy")
                End If
                If DDMMType = 1 And DDMMSeprator = 2 Then
                    str = BooksFromDate.ToString("MM'.'dd'.'yyyy")
                End If

            End If
        End If

        Return str
    End Function
    ''' <summary>
    ''' Takes the tran1 row of the series with the highest vchcode, not the latest dated, and
    ''' returns its PurcDesofGoods trimmed. No row or a null value gives "".
    ''' </summary>
    Public Function GetPurchase_DescriptionofGoods(ByVal SelectVchSeriesCode As Long) As String
        Dim str As String = ""
        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Str1 = "Select top 1 PurcDesofGoods  from tran1 where  SeriesCode = " & SelectVchSeriesCode & " order by vchcode desc"
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs(0).Value) Then
                str = Trim(rs(0).Value)
            Else
                str = ""
            End If
        End If

        Return str
    End Function
    ''' <summary>
    ''' Returns the Vchno of the series' row with the highest vchcode, trimmed, as text. No row or a
    ''' null number gives "", so the caller can tell an empty series from a numbered one.
    ''' </summary>
    Public Function GetLastVchNo(ByVal SelectVchSeriesCode As Long) As String
        Dim str As String = ""
        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Str1 = "Select top 1 Vchno  from tran1 where  SeriesCode = " & SelectVchSeriesCode & " order by vchcode desc"
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs(0).Value) Then
                str = Trim(rs(0).Value)
            Else
                str = ""
            End If
        End If

        Return str
    End Function
    ''' <summary>
    ''' Finds the latest-dated tran2 row with TranType 1 for this item and this V80 party, and joins
    ''' its v22 to v26 with "+", giving for example "2+1+0+0+0". Without such a row, or when v22 is
    ''' null, the default is returned, so a default of "5" gives "5+0+0+0+0+0".
    ''' </summary>
    Public Function GetLastVchPartyItemDiscount(ByVal PartyCode As Long, ByVal ItemCode As Long, Optional ByVal ItemDefaultDiscount As String = "") As String
        Dim str As String = ItemDefaultDiscount & "+0+0+0+0+0"
        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Str1 = "Select top 1 *  from tran2 where TranType = 1 and  Mastercode1 = " & ItemCode & " and  V80 = " & PartyCode & " order by dated desc"
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            ' Only v22 is tested for null before the five fields are joined.
            If Not IsDBNull(rs.Fields("v22").Value) Then
                str = rs.Fields("v22").Value & "+" & rs.Fields("v23").Value & "+" & rs.Fields("v24").Value & "+" & rs.Fields("v25").Value & "+" & rs.Fields("v26").Value
            End If
        End If
        Return str
    End Function
    ''' <summary>
    ''' Same lookup as GetLastVchPartyItemDiscount on the same row, but joins v27 to v31, and the
    ''' default is built from ItemDefaultMarkup.
    ''' </summary>
    Public Function GetLastVchPartyItemMarkup(ByVal PartyCode As Long, ByVal ItemCode As Long, Optional ByVal ItemDefaultMarkup As String = "") As String
        Dim str As String = ItemDefaultMarkup & "+0+0+0+0+0"
        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Str1 = "Select top 1 *  from tran2 where TranType = 1 and  Mastercode1 = " & ItemCode & " and  V80 = " & PartyCode & " order by dated desc"
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs.Fields("v27").Value) Then
                str = rs.Fields("v27").Value & "+" & rs.Fields("v28").Value & "+" & rs.Fields("v29").Value & "+" & rs.Fields("v30").Value & "+" & rs.Fields("v31").Value
            End If
        End If
        Return str
    End Function
    ''' <summary>
    ''' Starts from the item's v22 in Master1, then lets a date-wise price override it: the latest
    ''' DateWisePriceStracture row on or before VchDated for this item with VchType 1 and Type 1
    ''' supplies v3. So a master value of 90 and a date-wise v3 of 95 return 95, and an item found
    ''' in neither gives 0.
    ''' </summary>
    Public Function GetItemMinimumPurchasePrice(ByVal ItemCode As Long, Optional ByRef VchDated As Date = Nothing) As Double
        Dim dbl As Double = 0
        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Str1 = "Select v22  from Master1 where Code =  " & ItemCode & "  "
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs.Fields("v22").Value) Then
                dbl = rs.Fields("v22").Value
            End If
        End If
        ' KP_DB_Rs is shared state, so it must be closed before reopening; it is left open after
        ' the return.
        If KP_DB_Rs.State = 1 Then KP_DB_Rs.Close()
        ' Dated <= the voucher date plus order by Dated desc picks the newest price that was
        ' already in force on that date.
        KP_DB_Rs.Open("SELECT top 1 *   FROM DateWisePriceStracture where VchType = 1 and  Dated <= " & KP_DateQry(VchDated, 0) & " and ItemCode = " & ItemCode & "   and  Type =1 order by Dated desc", KP_DB_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic, -1)
        If KP_DB_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DB_Rs.Fields("v3").Value) Then
                dbl = KP_DB_Rs.Fields("v3").Value
            End If
        End If
        Return dbl
    End Function
    ''' <summary>
    ''' Same two-step lookup as GetItemMinimumPurchasePrice, but the base value is Master1.v28 and
    ''' the date-wise row must have VchType 0.
    ''' </summary>
    Public Function GetItemMinimumSalePrice(ByVal ItemCode As Long, Optional ByRef VchDated As Date = Nothing) As Double
        Dim dbl As Double = 0
        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Str1 = "Select v28  from Master1 where Code =  " & ItemCode & "  "
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs.Fields("v28").Value) Then
                dbl = rs.Fields("v28").Value
            End If
        End If
        If KP_DB_Rs.State = 1 Then KP_DB_Rs.Close()
        KP_DB_Rs.Open("SELECT top 1 *   FROM DateWisePriceStracture where VchType = 0 and  Dated <= " & KP_DateQry(VchDated, 0) & " and ItemCode = " & ItemCode & "   and  Type =1 order by Dated desc", KP_DB_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic, -1)
        If KP_DB_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DB_Rs.Fields("v3").Value) Then
                dbl = KP_DB_Rs.Fields("v3").Value
            End If
        End If
        Return dbl
    End Function
    ''' <summary>
    ''' Like GetLastVchPartyItemDiscount, but the latest TranType 1 row for the item is taken from
    ''' any party, since the query filters on the item alone.
    ''' </summary>
    Public Function GetLastVchAnyItemDiscount(ByVal PartyCode As Long, ByVal ItemCode As Long, Optional ByVal ItemDefaultDiscount As String = "") As String
        Dim str As String = ItemDefaultDiscount & "+0+0+0+0+0"
        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Str1 = "Select top 1 *  from tran2 where TranType = 1 and  Mastercode1 = " & ItemCode & "  order by dated desc"
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs.Fields("v22").Value) Then
                str = rs.Fields("v22").Value & "+" & rs.Fields("v23").Value & "+" & rs.Fields("v24").Value & "+" & rs.Fields("v25").Value & "+" & rs.Fields("v26").Value
            End If
        End If
        Return str
    End Function
    ''' <summary>
    ''' Markup counterpart of GetLastVchAnyItemDiscount: same item-only query, fields v27 to v31,
    ''' default built from ItemDefaultMarkup.
    ''' </summary>
    Public Function GetLastVchAnyItemMarkup(ByVal PartyCode As Long, ByVal ItemCode As Long, Optional ByVal ItemDefaultMarkup As String = "") As String
        Dim str As String = ItemDefaultMarkup & "+0+0+0+0+0"
        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Str1 = "Select top 1 *  from tran2 where TranType = 1 and  Mastercode1 = " & ItemCode & "  order by dated desc"
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs.Fields("v27").Value) Then
                str = rs.Fields("v27").Value & "+" & rs.Fields("v28").Value & "+" & rs.Fields("v29").Value & "+" & rs.Fields("v30").Value & "+" & rs.Fields("v31").Value
            End If
        End If
        Return str
    End Function
    ''' <summary>
    ''' Checks in order whether the code is used in tran2, as V1 of a master1 row, in
    ''' ProcessBomMaster or in BomMaster, and stops at the first non-null hit. The result is then
    ''' the latest tran2 date as dd-MM-yyyy, the master's name, the process BOM's MasterCode or the
    ''' BomCode. "" means none of the four lookups returned a value.
    ''' </summary>
    Public Function GetItemExistInVch(ByVal MasterCode As Long) As String
        Dim str As String = ""
        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Str1 = "Select top 1 dated  from tran2 where  Mastercode1 = " & MasterCode & " order by dated desc"
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs(0).Value) Then
                str = Format(rs(0).Value, "dd-MM-yyyy")
                GoTo cnt
            End If
        End If

        Str1 = "Select top 1 name  from master1 where  V1 = " & MasterCode & " "
        ' rs is still open from the previous lookup, so it has to be closed before the same
        ' recordset can run the next query.
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs(0).Value) Then
                str = rs(0).Value
                GoTo cnt
            End If
        End If

        Str1 = "Select top 1 MasterCode  from ProcessBomMaster where  ItemCode = " & MasterCode & " "
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs(0).Value) Then
                str = rs(0).Value
                GoTo cnt
            End If
        End If

        Str1 = "Select top 1 BomCode  from BomMaster where  MasterCode = " & MasterCode & " "
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            ' The last lookup needs no jump, as control reaches cnt anyway.
            If Not IsDBNull(rs(0).Value) Then
                str = rs(0).Value
            Else

            End If
        Else

        End If
cnt:
        Return str
    End Function
    Public Function GetItemWiseMCExistInVch() As Boolean 'true means Vch already exist so cannot altered VchWiseMc
        Dim bln As Boolean = False

        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' Any tran1 row with VchWiseMC = 0 makes the result True.
        Str1 = "Select top 1 vchwiseMC  from tran1 where  VchWiseMC = 0"
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            bln = True
        End If
        Return bln
    End Function
    Public Function GetSaleman1ExistInVch() As Boolean
        Dim bln As Boolean = False

        Dim rs As New ADODB.Recordset
        Dim Str1 As String
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' A Count query always returns exactly one row, so RecordCount is always above zero and
        ' the decision rests on the counted value. Rows with V84 greater than 0 make it True.
        Str1 = "Select Count(V84)  from tran2 where  V84 > 0"
        If rs.State = 1 Then rs.Close()
        rs.Open(Str1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, _
        ADODB.LockTypeEnum.adLockOptimistic, -1)
        If rs.RecordCount > 0 Then
            If rs.Fields(0).Value > 0 Then bln = True
        End If
        Return bln
    End Function
End Class
