' Reads single values through the shared connection GlobalConntion.KP_DBFY_Conn: the latest t1,
' narration or gate-pass item text for a voucher type, voucher-type short and long names,
' print-field defaults, two numeric columns of a master, and codes for a master name. Each method
' builds its SQL string, opens a client-side ADODB recordset, reads the first field of the first
' row when there is one, and closes the recordset. When there is no row, it falls back to an empty
' string, zero or a placeholder. The name-to-code lookups share the ErrorCountReuse counter, and
' two of them also store their result in LastMasterCode for later reads. String arguments have
' single quotes doubled before being embedded in SQL.
Partial Public Class MasterService
#Region "GetFinish"

    ''' <summary>
    ''' Returns t1 from the tran1 row with the highest vchcode for the voucher type, that is, the
    ''' value on the most recently numbered voucher of that type. The result is empty when the type
    ''' has no rows or t1 is null.
    ''' </summary>
    Public Function GetGatePassPartyDoc(ByVal MasterVchType As Integer) As String
        GetGatePassPartyDoc = ""
        Dim rs As New ADODB.Recordset
        ' A client-side cursor fetches the whole result, which makes RecordCount exact, so the > 0
        ' test below reliably detects an empty result.
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim temp As String = "Select top 1 t1  from tran1 where [VchType] = " & MasterVchType & "   order by vchcode desc"
        If rs.State = 1 Then rs.Close()
        ' Cursor type 1 and lock type 3 are ADO's keyset cursor and optimistic locking; the
        ' recordset is only read here.
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 1, 3)
        If rs.RecordCount > 0 Then


            If Not IsDBNull(rs.Fields(0).Value) Then
                GetGatePassPartyDoc = rs.Fields(0).Value
            Else
                GetGatePassPartyDoc = ""
            End If

        End If
        rs.Close()
    End Function
    ''' <summary>
    ''' Same latest-row lookup as GetGatePassPartyDoc, reading Narration1 instead of t1.
    ''' </summary>
    Public Function GetLongNarration1(ByVal MasterVchType As Integer) As String
        GetLongNarration1 = ""
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim temp As String = "Select top 1 Narration1  from tran1 where [VchType] = " & MasterVchType & "   order by vchcode desc"
        If rs.State = 1 Then rs.Close()
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 1, 3)
        If rs.RecordCount > 0 Then


            If Not IsDBNull(rs.Fields(0).Value) Then
                GetLongNarration1 = rs.Fields(0).Value
            Else
                GetLongNarration1 = ""
            End If

        End If
        rs.Close()
    End Function
    ''' <summary>
    ''' Reads Narration2 the same way. For example, if vouchers with vchcode 10 and 12 exist for
    ''' type 5, the value from vchcode 12 is returned.
    ''' </summary>
    Public Function GetLongNarration2(ByVal MasterVchType As Integer) As String
        GetLongNarration2 = ""
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim temp As String = "Select top 1 Narration2  from tran1 where [VchType] = " & MasterVchType & "   order by vchcode desc"
        If rs.State = 1 Then rs.Close()
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 1, 3)
        If rs.RecordCount > 0 Then


            If Not IsDBNull(rs.Fields(0).Value) Then
                GetLongNarration2 = rs.Fields(0).Value
            Else
                GetLongNarration2 = ""
            End If

        End If
        rs.Close()
    End Function
    ''' <summary>
    ''' Reads ItemDesc from VchGatePassRef rather than tran1, still taking the row with the highest
    ''' vchcode for the voucher type.
    ''' </summary>
    Public Function GetGatePassItemDescription(ByVal MasterVchType As Integer) As String
        GetGatePassItemDescription = ""
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim temp As String = "Select top 1 ItemDesc  from VchGatePassRef where [VchType] = " & MasterVchType & "   order by vchcode desc"
        If rs.State = 1 Then rs.Close()
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 1, 3)
        If rs.RecordCount > 0 Then


            If Not IsDBNull(rs.Fields(0).Value) Then
                GetGatePassItemDescription = rs.Fields(0).Value
            Else
                GetGatePassItemDescription = ""
            End If

        End If
        rs.Close()
    End Function
    ''' <summary>
    ''' Returns V3 of the master1 row whose code matches, or 0 when no row exists or V3 is null.
    ''' </summary>
    Public Function GetVchNo_Type(ByVal Master_Code As Long) As Integer
        GetVchNo_Type = 0
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim temp As String = "Select V3  from master1 where [code] = " & Master_Code & ""
        If rs.State = 1 Then rs.Close()
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 1, 3)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs.Fields(0).Value) Then GetVchNo_Type = rs.Fields(0).Value

        End If
        rs.Close()
    End Function
    ''' <summary>
    ''' Code 0 maps to the fixed label Opng without a query. Other codes look up the Alias of the
    ''' mastertype 21 row whose v1 equals the code, giving an empty string when that row is absent
    ''' or Alias is null.
    ''' </summary>
    Public Function Vchtype2ShortName(ByVal Vchtype_Code As Long) As String
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Vchtype2ShortName = ""
        If Vchtype_Code = 0 Then
            Vchtype2ShortName = "Opng"
        Else
            Dim temp As String = "Select Alias  from master1 where  v1 = " & Vchtype_Code & " and mastertype=21"
            Dim Str As String = ""
            If rs.State = 1 Then rs.Close()
            rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 1, 3)
            If rs.RecordCount > 0 Then
                If Not IsDBNull(rs.Fields(0).Value) Then Vchtype2ShortName = rs.Fields(0).Value
            End If
            rs.Close()
        End If
    End Function
    ''' <summary>
    ''' Long-name counterpart of Vchtype2ShortName: 0 gives Opening, and other codes return
    ''' printname of the matching mastertype 21 row.
    ''' </summary>
    Public Function Vchtype2LongName(ByVal Vchtype_Code As Long) As String
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Vchtype2LongName = ""
        If Vchtype_Code = 0 Then
            Vchtype2LongName = "Opening"
        Else
            Dim temp As String = "Select printname from master1 where  v1 = " & Vchtype_Code & " and mastertype=21"
            If rs.State = 1 Then rs.Close()
            rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 1, 3)
            If rs.RecordCount > 0 Then
                Vchtype2LongName = rs.Fields(0).Value
            End If
            rs.Close()
        End If
    End Function
    ''' <summary>
    ''' Returns the DefaultValue stored in PrintCategory for a field name, falling back to a
    ''' placeholder of the form {name,40,L}. For Qty with no row or a null value, the result is
    ''' {Qty,40,L}.
    ''' </summary>
    Public Function MasterPrintFld2DefaultValue(ByVal MasterName As String) As String
        Dim tmpStr As String = "{" & MasterName & ",40,L}"
        ' An empty name returns {,40,L} at once without querying.
        If MasterName = "" Then Return tmpStr
        ' Doubling single quotes keeps a name such as Item's inside one SQL string literal.
        Dim temp As String = "Select DefaultValue  from PrintCategory where ([FieldName] = '" & Replace(MasterName, "'", "''") & "') "
        MasterPrintFld2DefaultValue = ""
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rs.State = 1 Then rs.Close()
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 2, 3)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs.Fields(0).Value) Then tmpStr = rs.Fields(0).Value
        End If
        rs.Close()
        ' The result is assigned last so the fallback placeholder survives when nothing is read.
        MasterPrintFld2DefaultValue = tmpStr
    End Function
    ''' <summary>
    ''' Returns column v12 of the master1 row for the code, or 0 when no row matches.
    ''' </summary>
    Public Function GetAccOpnBal(ByVal MasterCode As Long) As Double
        ' For a Long parameter, comparing with Nothing is the same as comparing with 0, so a zero
        ' code exits at once and the function returns its default of 0.
        If MasterCode = 0 Or MasterCode = Nothing Then Exit Function
        GetAccOpnBal = 0
        Dim temp As String = "Select v12  from master1 where code=" & MasterCode & ""
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rs.State = 1 Then rs.Close()
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 2, 3)
        If rs.RecordCount > 0 Then
            GetAccOpnBal = rs.Fields(0).Value
        End If
        rs.Close()
    End Function
    ''' <summary>
    ''' Same as GetAccOpnBal but reads column v13.
    ''' </summary>
    Public Function GetAccPrevBal(ByVal MasterCode As Long) As Double

        If MasterCode = 0 Or MasterCode = Nothing Then Exit Function
        GetAccPrevBal = 0
        Dim temp As String = "Select v13  from master1 where code=" & MasterCode & ""
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rs.State = 1 Then rs.Close()
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 2, 3)
        If rs.RecordCount > 0 Then
            GetAccPrevBal = rs.Fields(0).Value
        End If
        rs.Close()
    End Function

#End Region
#Region "Master Blank Id"

    ''' <summary>
    ''' Finds a master code by exact Name only, never Alias, within a master type, and also within a
    ''' v1 value when Vchtype is nonzero; an empty name is still queried. Any runtime error jumps to
    ''' L0 and returns whatever code was set so far, without updating LastMasterCode.
    ''' </summary>
    Public Function BlankMasterName2Code(ByVal MasterName As String, ByVal MasterType As Integer, Optional ByRef Vchtype As Long = 0) As Long
        On Error GoTo L0
        If ErrorCountReuse > 802 Or ErrorCountReuse > 238 Then
            ErrorCountReuse = ErrorCountReuse
        End If
        ' Incremented once per call; every lookup in this region adds to the same counter.
        ErrorCountReuse = ErrorCountReuse + 1

        BlankMasterName2Code = 0

        Dim TmpSTR As String = ""
        Dim temp As String

        If Vchtype = 0 Then
            temp = "Select Code  from master1 where ([Name] = '" & Replace(MasterName, "'", "''") & "') and Mastertype = " & MasterType
        Else
            temp = "Select Code  from master1 where ([Name] = '" & Replace(MasterName, "'", "''") & "') and Mastertype = " & MasterType & " and v1 = " & Vchtype
        End If

        TmpSTR = ""
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rs.State = 1 Then
            rs.Close()
        End If
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 2, 3)
        If rs.RecordCount > 0 Then
            BlankMasterName2Code = rs.Fields(0).Value
        End If
        rs.Close()
        ' For master type 6 with no hit, the query switches to MasterMultiAlias so alternate names
        ' resolve to a MasterCode. Otherwise temp still holds the first query, and the next Open
        ' runs it again, producing the same code.
        If MasterType = 6 And BlankMasterName2Code = 0 Then
            temp = "Select MasterCode  from MasterMultiAlias where ([Name] = '" & Replace(MasterName, "'", "''") & "' ) and Mastertype = " & MasterType & " "
        End If
        If rs.State = 1 Then
            rs.Close()
        End If
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 2, 3)
        If rs.RecordCount > 0 Then
            BlankMasterName2Code = rs.Fields(0).Value
        End If
        rs.Close()
        ' Type 121 runs a wider search over types 103, 104 and 121. Any match overwrites the
        ' earlier result, and no match leaves it as it was.
        If MasterType = 121 Then
            temp = "Select Code  from master1 where ([Name] = '" & Replace(MasterName, "'", "''") & "' ) and (Mastertype = 103 or Mastertype = 104 or Mastertype = 121)  "
            If rs.State = 1 Then
                rs.Close()
            End If
            rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 2, 3)
            If rs.RecordCount > 0 Then
                BlankMasterName2Code = rs.Fields(0).Value
            End If
            rs.Close()
        End If
        ' LastMasterCode is set only on the normal path, so it holds the code from the last lookup
        ' that finished without error.
        LastMasterCode = BlankMasterName2Code
        Exit Function
L0:
    End Function

    ''' <summary>
    ''' Like BlankMasterName2Code, but matches Name or Alias and returns 0 for an empty name before
    ''' any query. Vchtype is ByRef yet only read.
    ''' </summary>
    Public Function MasterName2Code(ByVal MasterName As String, ByVal MasterType As Integer, Optional ByRef Vchtype As Long = 0) As Long
        On Error GoTo L0
        If ErrorCountReuse > 802 Or ErrorCountReuse > 238 Then
            ErrorCountReuse = ErrorCountReuse
        End If
        ErrorCountReuse = ErrorCountReuse + 1

        MasterName2Code = 0
        If (MasterName = "" Or MasterName = vbNullString) Then Exit Function

        Dim TmpSTR As String = ""
        Dim temp As String

        If Vchtype = 0 Then
            ' When several rows match, such as a name equal to another master's alias, the first
            ' row returned wins.
            temp = "Select Code  from master1 where ([Name] = '" & Replace(MasterName, "'", "''") & "' or [Alias] = '" & Replace(MasterName, "'", "''") & "') and Mastertype = " & MasterType
        Else
            temp = "Select Code  from master1 where ([Name] = '" & Replace(MasterName, "'", "''") & "' or [Alias] = '" & Replace(MasterName, "'", "''") & "') and Mastertype = " & MasterType & " and v1 = " & Vchtype
        End If


        TmpSTR = ""
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rs.State = 1 Then
            rs.Close()
        End If
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 2, 3)
        If rs.RecordCount > 0 Then
            MasterName2Code = rs.Fields(0).Value
        End If
        rs.Close()
        ' Type 6 gets the same MasterMultiAlias fallback, and other types get the same rerun of
        ' the first query, as in BlankMasterName2Code.
        If MasterType = 6 And MasterName2Code = 0 Then
            temp = "Select MasterCode  from MasterMultiAlias where ([Name] = '" & Replace(MasterName, "'", "''") & "' ) and Mastertype = " & MasterType & " "
        End If
        If rs.State = 1 Then
            rs.Close()
        End If
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 2, 3)
        If rs.RecordCount > 0 Then
            MasterName2Code = rs.Fields(0).Value
        End If
        rs.Close()
        If MasterType = 121 Then
            temp = "Select Code  from master1 where ([Name] = '" & Replace(MasterName, "'", "''") & "' ) and (Mastertype = 103 or Mastertype = 104 or Mastertype = 121)  "
            If rs.State = 1 Then
                rs.Close()
            End If
            rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 2, 3)
            If rs.RecordCount > 0 Then
                MasterName2Code = rs.Fields(0).Value
            End If
            rs.Close()
        End If
        LastMasterCode = MasterName2Code
        Exit Function
L0:
    End Function
    ''' <summary>
    ''' Resolves a name or alias to a BlendMaster code among rows of type 0. Empty names, misses and
    ''' errors all give 0, and LastMasterCode is left untouched.
    ''' </summary>
    Public Function BlendMasterName2Code(ByVal MasterName As String) As Long
        On Error GoTo L0
        If ErrorCountReuse > 802 Or ErrorCountReuse > 238 Then
            ErrorCountReuse = ErrorCountReuse
        End If
        ErrorCountReuse = ErrorCountReuse + 1

        BlendMasterName2Code = 0
        If (MasterName = "" Or MasterName = vbNullString) Then Exit Function

        Dim tmpStr As String = ""

        Dim temp As String = "Select Code  from BlendMaster where ([Name] = '" & Replace(MasterName, "'", "''") & "' or [Alias] = '" & Replace(MasterName, "'", "''") & "') and type = 0"


        tmpStr = ""
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rs.State = 1 Then
            rs.Close()
        End If
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 2, 3)
        If rs.RecordCount > 0 Then
            BlendMasterName2Code = rs.Fields(0).Value
        End If
        rs.Close()
        Exit Function
L0:
    End Function


    ''' <summary>
    ''' Looks up MasterCode in PreDefineParameter, using MasterType as the ParameterSrno. GrpCode
    ''' defaults to -1, so an omitted group filters on ItemGrpCode = -1 rather than skipping the
    ''' filter. A nonzero Vchtype adds a v1 condition.
    ''' </summary>
    Public Function MasterParaName2Code(ByVal MasterName As String, ByVal MasterType As Integer, Optional ByRef Vchtype As Long = 0, Optional ByRef GrpCode As Long = -1) As Long
        On Error GoTo L0
        If ErrorCountReuse > 802 Or ErrorCountReuse > 238 Then
            ErrorCountReuse = ErrorCountReuse
        End If
        ErrorCountReuse = ErrorCountReuse + 1

        MasterParaName2Code = 0
        If (MasterName = "" Or MasterName = vbNullString) Then Exit Function

        Dim tmpStr As String = ""

        Dim temp As String

        If Vchtype = 0 Then
            temp = "Select MasterCode  from PreDefineParameter where ([Name] = '" & Replace(MasterName, "'", "''") & "' or [Alias] = '" & Replace(MasterName, "'", "''") & "') and ParameterSrno = " & MasterType & " and ItemGrpCode = " & GrpCode & ""
        Else
            temp = "Select MasterCode  from PreDefineParameter where ([Name] = '" & Replace(MasterName, "'", "''") & "' or [Alias] = '" & Replace(MasterName, "'", "''") & "') and ParameterSrno = " & MasterType & " and v1 = " & Vchtype & " and ItemGrpCode = " & GrpCode & ""
        End If

        tmpStr = ""
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rs.State = 1 Then
            rs.Close()
        End If
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 2, 3)
        If rs.RecordCount > 0 Then
            MasterParaName2Code = rs.Fields(0).Value
        End If


        rs.Close()


        ' The recordset reference is released only on this path; an error before here skips both
        ' the close and the release.
        rs = Nothing
        Exit Function
L0:
    End Function
    ''' <summary>
    ''' Searches masters of types 15 and 208 by name or alias, returning the code and writing the
    ''' matched row's type into the ByRef MasterType. On no match, an empty name or an error,
    ''' MasterType keeps the caller's value and 0 is returned.
    ''' </summary>
    Public Function MasterBOMName2Code(ByVal MasterName As String, Optional ByRef MasterType As Long = 0) As Long
        On Error GoTo L0
        If ErrorCountReuse > 802 Or ErrorCountReuse > 238 Then
            ErrorCountReuse = ErrorCountReuse
        End If
        ErrorCountReuse = ErrorCountReuse + 1

        MasterBOMName2Code = 0
        If (MasterName = "" Or MasterName = vbNullString) Then Exit Function

        Dim temp As String = "Select code,Mastertype  from Master1 where ([Name] = '" & Replace(MasterName, "'", "''") & "' or [Alias] = '" & Replace(MasterName, "'", "''") & "') and mastertype in (15,208)  "

        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rs.State = 1 Then
            rs.Close()
        End If
        rs.Open(temp, GlobalConntion.KP_DBFY_Conn, 2, 3)
        If rs.RecordCount > 0 Then
            MasterBOMName2Code = rs.Fields(0).Value
            MasterType = rs.Fields(1).Value
        End If
        rs.Close()
        rs = Nothing
        Exit Function
L0:
    End Function
#End Region

End Class
