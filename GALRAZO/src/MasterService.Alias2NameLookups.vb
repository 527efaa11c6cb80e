' Resolves master records stored in the master1 table, and a few related tables, between names,
' aliases, codes, serial numbers, BCNs, batch numbers and state codes. It also checks whether a
' parameter master is referenced, and deletes a parameter master. Every query is built as a SQL
' string and opened as a client-side ADODB recordset on the shared KP_DBFY_Conn connection. Each
' lookup reads the first field of the first row and falls back to an empty string, 0 or a fixed
' default when no row matches. MasterBarcodePriority2ItemName chains the individual resolvers in a
' caller-chosen order. Most lookups also bump the shared ErrorCountReuse counter once per call.
Imports System
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Windows.Forms
Imports System.Security.Cryptography
Partial Public Class MasterService
    ''' <summary>
    ''' Reports whether MasterCode is referenced in the parameter slot ParamNo (1 to 5) of either
    ''' ItemParameterDetails or ProcessBomParameter. GrpCode is accepted but never read or assigned.
    ''' </summary>
    Public Function GetParameterUsed(ByVal MasterCode As Long, ByVal ParamNo As Integer, Optional ByRef GrpCode As Long = -1) As Boolean
        Dim Res As Boolean = False
        Dim SqlString As String
        ' A zero MasterCode skips the query entirely, so the function returns False without
        ' touching the database.
        If Not (MasterCode = 0 Or MasterCode = 0) Then
            SqlString = ""
            If ParamNo = 1 Then
                ' The parameter columns store the fixed prefix followed by the code's decimal
                ' digits. For MasterCode 15, the column is compared to the prefix followed by
                ' "15".
                SqlString = "  select top 1 para1 from ItemParameterDetails where  para1='@#@#@#" & MasterCode & "'"
                ' UNION ALL of two TOP 1 selects yields 0, 1 or 2 rows. A match in either table
                ' gives a positive count and marks the parameter as used.
                SqlString = SqlString & " union all select top 1 p1 from ProcessBomParameter where  p1='@#@#@#" & MasterCode & "'"
            ElseIf ParamNo = 2 Then
                SqlString = "  select top 1 para2 from ItemParameterDetails where  para2='@#@#@#" & MasterCode & "'"
                SqlString = SqlString & " union all select top 1 p2 from ProcessBomParameter where  p2='@#@#@#" & MasterCode & "'"
            ElseIf ParamNo = 3 Then
                SqlString = "  select top 1 para3 from ItemParameterDetails where  para3='@#@#@#" & MasterCode & "'"
                SqlString = SqlString & " union all select top 1 p3 from ProcessBomParameter where  p3='@#@#@#" & MasterCode & "'"
            ElseIf ParamNo = 4 Then
                SqlString = "  select top 1 para4 from ItemParameterDetails where  para4='@#@#@#" & MasterCode & "'"
                SqlString = SqlString & " union all select top 1 p4 from ProcessBomParameter where  p4='@#@#@#" & MasterCode & "'"
            ElseIf ParamNo = 5 Then
                SqlString = "  select top 1 para5 from ItemParameterDetails where  para5='@#@#@#" & MasterCode & "'"
                SqlString = SqlString & " union all select top 1 p5 from ProcessBomParameter where  p5='@#@#@#" & MasterCode & "'"
            End If
            Dim TmpRs As New ADODB.Recordset
            ' A client-side cursor makes RecordCount return the real row count rather than -1. The
            ' RecordCount > 0 tests in every lookup here depend on that.
            TmpRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            If TmpRs.State = ADODB.ObjectStateEnum.adStateOpen Then TmpRs.Close()
            TmpRs.Open(SqlString, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Only the presence of a row matters; the returned value itself is never read.
            If TmpRs.RecordCount > 0 Then
                Res = True
            End If
            TmpRs.Close()
            TmpRs = Nothing

        End If
        GetParameterUsed = Res
    End Function
    ''' <summary>
    ''' Removes every PreDefineParameter row with the given MasterCode. It returns True once the
    ''' statement has been sent for a nonzero code and False for zero. It does not report how many
    ''' rows were deleted, and it does not check usage; callers can use GetParameterUsed first.
    ''' </summary>
    Public Function DeleteParameter(ByVal MasterCode As Long) As Boolean
        Dim Res As Boolean = False
        Dim SqlString As String
        If Not (MasterCode = 0 Or MasterCode = 0) Then
            SqlString = ""
            ' MasterCode is a Long concatenated as a number, so no quoting is needed here.
            SqlString = "  delete from PreDefineParameter where " & " MasterCode=" & MasterCode & ""
            Dim TmpRs As New ADODB.Recordset
            TmpRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            If TmpRs.State = ADODB.ObjectStateEnum.adStateOpen Then TmpRs.Close()
            TmpRs.Open(SqlString, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Success is assumed as soon as Open returns. A database error raises an exception out
            ' of the function instead of returning False.
            Res = True
        End If
        DeleteParameter = Res
    End Function
    ''' <summary>
    ''' Maps a name in the MasterMultiAlias table to its MasterCode for the given MasterType. It
    ''' returns 0 for an empty name or when no row matches.
    ''' </summary>
    Public Function MultiItemAlias2Code(ByVal MasterName As String, ByVal MasterType As Integer, Optional ByRef Vchtype As Long = 0) As Long
        If ErrorCountReuse > 802 Or ErrorCountReuse > 238 Then
            ErrorCountReuse = ErrorCountReuse
        End If
        ' The shared counter is incremented on every call, including calls that exit early on an
        ' empty name.
        ErrorCountReuse = ErrorCountReuse + 1
        Dim Str As String
        Dim StrCode As String
        Dim Res As Long = 0
        ' In VB string comparison Nothing equals "", so this guard catches both null and empty
        ' input.
        If MasterName = "" Or MasterName = Nothing Then
            MultiItemAlias2Code = Res
            Exit Function
        End If
        ' Both branches build the same filter apart from a trailing space, so Vchtype does not
        ' narrow this lookup.
        If Vchtype = 0 Then
            StrCode = "Select MasterCode  from MasterMultiAlias where ([Name] = '" & Replace(MasterName, "'", "''") & "' ) and Mastertype = " & MasterType
        Else
            StrCode = "Select MasterCode  from MasterMultiAlias where ([Name] = '" & Replace(MasterName, "'", "''") & "' ) and Mastertype = " & MasterType & " "
        End If
        Str = ""
        Dim Rs As New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
        Rs.Open(StrCode, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            ' If several alias rows share the name, the first row in whatever order the server
            ' returns is used.
            Res = Rs.Fields(0).Value
        End If
        Rs.Close()
        MultiItemAlias2Code = Res
        Exit Function
    End Function
    ''' <summary>
    ''' Tries up to five resolvers in the order given by Priority1 to Priority5 and returns the
    ''' first result whose ItemName is not empty. With the defaults, the order is name/alias,
    ''' name/alias again, serial number, BCN, then alias. The input is never changed; each stage
    ''' just reinterprets it.
    ''' </summary>
    Public Function MasterBarcodePriority2ItemName(ByVal MasterName As String, ByVal MasterType As Integer, Optional ByRef Vchtype As Long = 0, Optional ByVal Priority1 As Integer = BarcodePriority.ItemCode, Optional ByVal Priority2 As Integer = BarcodePriority.ItemName, Optional ByVal Priority3 As Integer = BarcodePriority.ItemSRNo, Optional ByVal Priority4 As Integer = BarcodePriority.BCN, Optional ByVal Priority5 As Integer = BarcodePriority.AliasCode) As udtMasterBarcodePriority
        Dim mResBArcodePriority As udtMasterBarcodePriority
        Dim Result As udtMasterBarcodePriority
        mResBArcodePriority.ItemName = ""
        ' The ItemName and AliasCode branches set only ItemName. BarcodePriority and SearchBarcode
        ' are left as an earlier stage set them, or unset if no earlier stage did.
        If Priority1 = BarcodePriority.ItemCode Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
            mResBArcodePriority.BarcodePriority = BarcodePriority.ItemCode
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority1 = BarcodePriority.ItemName Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
        ElseIf Priority1 = BarcodePriority.ItemSRNo Then
            mResBArcodePriority.ItemName = MasterSRNo2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.ItemSRNo
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority1 = BarcodePriority.BCN Then
            mResBArcodePriority.ItemName = MasterBCN2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.BCN
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority1 = BarcodePriority.AliasCode Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
        ElseIf Priority1 = BarcodePriority.BatchCode Then
            mResBArcodePriority.ItemName = MasterBatch2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.BatchCode
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority1 = BarcodePriority.NotAvailable Then
            mResBArcodePriority.BarcodePriority = BarcodePriority.NotAvailable
        End If
        ' Only the first stage also stops on NotAvailable, returning with an empty ItemName. In
        ' later stages NotAvailable only records the priority, and the search continues.
        If mResBArcodePriority.ItemName <> "" Or mResBArcodePriority.BarcodePriority = BarcodePriority.NotAvailable Then
            MasterBarcodePriority2ItemName = mResBArcodePriority
            Exit Function
        End If
        If Priority2 = BarcodePriority.ItemCode Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
            mResBArcodePriority.BarcodePriority = BarcodePriority.ItemCode
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority2 = BarcodePriority.ItemName Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
        ElseIf Priority2 = BarcodePriority.ItemSRNo Then
            mResBArcodePriority.ItemName = MasterSRNo2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.ItemSRNo
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority2 = BarcodePriority.BCN Then
            mResBArcodePriority.ItemName = MasterBCN2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.BCN
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority2 = BarcodePriority.AliasCode Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
        ElseIf Priority2 = BarcodePriority.BatchCode Then
            mResBArcodePriority.ItemName = MasterBatch2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.BatchCode
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority2 = BarcodePriority.NotAvailable Then
            mResBArcodePriority.BarcodePriority = BarcodePriority.NotAvailable
        End If
        ' From the second stage on, the function stops only when a name was found.
        If mResBArcodePriority.ItemName <> "" Then
            MasterBarcodePriority2ItemName = mResBArcodePriority
            Exit Function
        End If

        If Priority3 = BarcodePriority.ItemCode Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
            mResBArcodePriority.BarcodePriority = BarcodePriority.ItemCode
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority3 = BarcodePriority.ItemName Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
        ElseIf Priority3 = BarcodePriority.ItemSRNo Then
            mResBArcodePriority.ItemName = MasterSRNo2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.ItemSRNo
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority3 = BarcodePriority.BCN Then
            mResBArcodePriority.ItemName = MasterBCN2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.BCN
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority3 = BarcodePriority.AliasCode Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
        ElseIf Priority3 = BarcodePriority.BatchCode Then
            mResBArcodePriority.ItemName = MasterBatch2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.BatchCode
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority3 = BarcodePriority.NotAvailable Then
            mResBArcodePriority.BarcodePriority = BarcodePriority.NotAvailable
        End If
        If mResBArcodePriority.ItemName <> "" Then
            MasterBarcodePriority2ItemName = mResBArcodePriority
            Exit Function
        End If


        If Priority4 = BarcodePriority.ItemCode Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
            mResBArcodePriority.BarcodePriority = BarcodePriority.ItemCode
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority4 = BarcodePriority.ItemName Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
        ElseIf Priority4 = BarcodePriority.ItemSRNo Then
            mResBArcodePriority.ItemName = MasterSRNo2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.ItemSRNo
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority4 = BarcodePriority.BCN Then
            mResBArcodePriority.ItemName = MasterBCN2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.BCN
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority4 = BarcodePriority.AliasCode Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
        ElseIf Priority4 = BarcodePriority.BatchCode Then
            mResBArcodePriority.ItemName = MasterBatch2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.BatchCode
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority4 = BarcodePriority.NotAvailable Then
            mResBArcodePriority.BarcodePriority = BarcodePriority.NotAvailable
        End If
        If mResBArcodePriority.ItemName <> "" Then
            MasterBarcodePriority2ItemName = mResBArcodePriority
            Exit Function
        End If


        ' The last stage runs whether or not it finds anything, and its record is returned as is.
        If Priority5 = BarcodePriority.ItemCode Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
            mResBArcodePriority.BarcodePriority = BarcodePriority.ItemCode
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority5 = BarcodePriority.ItemName Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
        ElseIf Priority5 = BarcodePriority.ItemSRNo Then
            mResBArcodePriority.ItemName = MasterSRNo2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.ItemSRNo
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority5 = BarcodePriority.BCN Then
            mResBArcodePriority.ItemName = MasterBCN2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.BCN
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority5 = BarcodePriority.AliasCode Then
            mResBArcodePriority.ItemName = MasterNameAlias2Name(MasterName, MasterType)
        ElseIf Priority5 = BarcodePriority.BatchCode Then
            mResBArcodePriority.ItemName = MasterBatch2ItemName(MasterName)
            mResBArcodePriority.BarcodePriority = BarcodePriority.BatchCode
            mResBArcodePriority.SearchBarcode = MasterName
        ElseIf Priority5 = BarcodePriority.NotAvailable Then
            mResBArcodePriority.BarcodePriority = BarcodePriority.NotAvailable
        End If
        ' With the default priorities and no match anywhere, the ItemCode, ItemSRNo and BCN stages
        ' each overwrite BarcodePriority, while the final AliasCode stage does not. The result
        ' therefore has an empty ItemName, BarcodePriority BCN and SearchBarcode equal to the
        ' input.
        Result = mResBArcodePriority
        MasterBarcodePriority2ItemName = Result
        Exit Function
    End Function
    ''' <summary>
    ''' Returns the canonical Name of the master whose Name or Alias equals MasterName within
    ''' MasterType. It returns "" for empty input or no match. Because the Name column is matched
    ''' too, a name that already exists comes back unchanged.
    ''' </summary>
    Public Function MasterNameAlias2Name(ByVal MasterName As String, ByVal MasterType As Integer, Optional ByRef Vchtype As Long = 0) As String
        If ErrorCountReuse > 802 Or ErrorCountReuse > 238 Then
            ErrorCountReuse = ErrorCountReuse
        End If
        ErrorCountReuse = ErrorCountReuse + 1
        Dim Str As String
        Dim StrCode As String
        Dim Res As String = ""
        If MasterName = "" Or MasterName = Nothing Then
            MasterNameAlias2Name = Res
            Exit Function
        End If
        If Vchtype = 0 Then
            ' Embedded single quotes are doubled so the value stays inside its SQL literal; the
            ' same value fills both the Name and Alias tests.
            StrCode = "Select Name  from master1 where ([Name] = '" & Replace(MasterName, "'", "''") & "' or [Alias] = '" & Replace(MasterName, "'", "''") & "') and Mastertype = " & MasterType & ""
        Else
            ' A nonzero Vchtype adds a filter on the v1 column, limiting matches to masters whose
            ' v1 equals it.
            StrCode = "Select Name  from master1 where ([Name] = '" & Replace(MasterName, "'", "''") & "' or [Alias] = '" & Replace(MasterName, "'", "''") & "') and Mastertype = " & MasterType & " and v1 = " & Vchtype & ""
        End If
        Str = ""
        Dim Rs As New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
        Rs.Open(StrCode, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            Res = Rs.Fields(0).Value
        End If
        Rs.Close()
        MasterNameAlias2Name = Res
        Exit Function
    End Function
    ''' <summary>
    ''' Finds the item name for a serial number. It first takes the ItemCode of one matching
    ''' ItemSerialNumer row, then reads that code's name from master1.
    ''' </summary>
    Public Function MasterSRNo2ItemName(ByVal MasterName As String) As String
        If ErrorCountReuse > 802 Or ErrorCountReuse > 238 Then
            ErrorCountReuse = ErrorCountReuse
        End If
        ErrorCountReuse = ErrorCountReuse + 1
        Dim Str As String
        Dim StrCode As String
        Dim Res As String = ""
        If MasterName = "" Or MasterName = Nothing Then
            MasterSRNo2ItemName = Res
            Exit Function
        End If
        ' When no serial row matches, the subquery yields NULL, the outer equality matches
        ' nothing, and the function returns "".
        StrCode = "select name from master1 where code = (Select top 1 ItemCode  from ItemSerialNumer where [SerialNo] = '" & Replace(MasterName, "'", "''") & "' )"
        Str = ""
        Dim Rs As New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
        Rs.Open(StrCode, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            Res = Rs.Fields(0).Value
        End If
        Rs.Close()
        MasterSRNo2ItemName = Res
        Exit Function
    End Function
    ''' <summary>
    ''' Finds the item name for a BCN through ItemParameterDetails, then master1, the same way the
    ''' serial lookup does.
    ''' </summary>
    Public Function MasterBCN2ItemName(ByVal MasterName As String) As String
        If ErrorCountReuse > 802 Or ErrorCountReuse > 238 Then
            ErrorCountReuse = ErrorCountReuse
        End If
        ErrorCountReuse = ErrorCountReuse + 1
        Dim Str As String
        Dim StrCode As String
        Dim Res As String = ""
        If MasterName = "" Or MasterName = Nothing Then
            MasterBCN2ItemName = Res
            Exit Function
        End If
        ' Rows with vchtype 9, or with a mainqty of zero or less, are ignored. A BCN that appears
        ' only in such rows resolves to "".
        StrCode = "select name from master1 where code = (Select top 1 ItemCode  from ItemParameterDetails where vchtype <> 9 and mainqty>0 and [BCN] = '" & Replace(MasterName, "'", "''") & "' )"
        Str = ""
        Dim Rs As New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
        Rs.Open(StrCode, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            Res = Rs.Fields(0).Value
        End If
        Rs.Close()
        MasterBCN2ItemName = Res
        Exit Function
    End Function
    ''' <summary>
    ''' Finds the item name for a batch number through ItemParameterDetails, then master1. Unlike
    ''' the BCN lookup, it applies no vchtype or quantity filter.
    ''' </summary>
    Public Function MasterBatch2ItemName(ByVal MasterName As String) As String
        If ErrorCountReuse > 802 Or ErrorCountReuse > 238 Then
            ErrorCountReuse = ErrorCountReuse
        End If
        ErrorCountReuse = ErrorCountReuse + 1
        Dim Str As String
        Dim StrCode As String
        Dim Res As String = ""
        If MasterName = "" Or MasterName = Nothing Then
            MasterBatch2ItemName = Res
            Exit Function
        End If
        ' TOP 1 without ORDER BY picks an arbitrary row when the batch number belongs to several
        ' items.
        StrCode = "select name from master1 where code = (Select top 1 ItemCode  from ItemParameterDetails where [BatchNo] = '" & Replace(MasterName, "'", "''") & "' )"
        Str = ""
        Dim Rs As New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
        Rs.Open(StrCode, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            Res = Rs.Fields(0).Value
        End If
        Rs.Close()
        MasterBatch2ItemName = Res
        Exit Function
    End Function
    ''' <summary>
    ''' Like MasterNameAlias2Name but matches only the Alias column, so passing an existing Name
    ''' that is not also an alias returns "".
    ''' </summary>
    Public Function MasterAlias2Name(ByVal MasterName As String, ByVal MasterType As Integer, Optional ByRef Vchtype As Long = 0) As String
        If ErrorCountReuse > 802 Or ErrorCountReuse > 238 Then
            ErrorCountReuse = ErrorCountReuse
        End If
        ErrorCountReuse = ErrorCountReuse + 1
        Dim Str As String
        Dim StrCode As String
        Dim Res As String = ""
        If MasterName = "" Or MasterName = Nothing Then
            MasterAlias2Name = Res
            Exit Function
        End If
        If Vchtype = 0 Then
            StrCode = "Select Name  from master1 where ( [Alias] = '" & Replace(MasterName, "'", "''") & "') and Mastertype = " & MasterType & ""
        Else
            StrCode = "Select Name  from master1 where ( [Alias] = '" & Replace(MasterName, "'", "''") & "') and Mastertype = " & MasterType & " and v1 = " & Vchtype & ""
        End If
        Str = ""
        Dim Rs As New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
        Rs.Open(StrCode, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            Res = Rs.Fields(0).Value
        End If
        Rs.Close()
        MasterAlias2Name = Res
        Exit Function
    End Function
    ''' <summary>
    ''' Returns the two-digit V2 value of the master with this name and mastertype 56. The
    ''' MasterType argument is ignored. An empty name or no match returns the default "97".
    ''' </summary>
    Public Function MasterState2StateCode(ByVal MasterName As String, ByVal MasterType As Integer) As String
        Dim StrCmp As String = "97"
        If MasterName = "" Then
            MasterState2StateCode = StrCmp
            Exit Function
        End If
        ' Only the Name column is matched here; aliases are not considered.
        Dim StrCode As String = "Select V2  from master1 where ([Name] = '" & Replace(MasterName, "'", "''") & "' ) and Mastertype = " & 56 & ""
        Dim Rs1 As New ADODB.Recordset
        Rs1.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If Rs1.State = ADODB.ObjectStateEnum.adStateOpen Then Rs1.Close()
        Rs1.Open(StrCode, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Rs1.RecordCount > 0 Then
            ' The "00" format pads to at least two digits. V2 = 7 gives "07", 27 gives "27", and
            ' 123 stays "123".
            StrCmp = VB.Format(Rs1.Fields(0).Value, "00")
        End If
        Rs1.Close()
        MasterState2StateCode = StrCmp
        Exit Function
    End Function
    ''' <summary>
    ''' Returns the Code of the mastertype 21 record with this name whose v1 equals VchType. An
    ''' empty name or no match returns 0.
    ''' </summary>
    Function MasterSeriesName2Code(ByVal MasterName As String, ByVal VchType As Integer) As Long
        Dim Str As String
        Dim StrCode As String
        Dim Res As Long = 0
        If MasterName = "" Then
            MasterSeriesName2Code = Res
            Exit Function
        End If
        ' VchType is concatenated as a number, so a 0 argument filters for v1 = 0 rather than
        ' dropping the filter.
        StrCode = "Select Code  from master1 where ([Name] = '" & Replace(MasterName, "'", "''") & "' ) and mastertype = 21 and v1 = " & VchType & ""
        Str = ""
        Dim Rs As New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
        Rs.Open(StrCode, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            Res = Rs.Fields(0).Value
        End If
        Rs.Close()
        MasterSeriesName2Code = Res
        Exit Function
    End Function
    ''' <summary>
    ''' Returns the Name stored for a master code, or "" when the code is not found or any error
    ''' occurs.
    ''' </summary>
    Function MasterCode2Name(ByVal Master_Code As Long) As String
        ' The error handler covers the whole body, so failures in building, opening or reading the
        ' recordset return "" instead of raising.
        On Error GoTo ErrPart
        Dim Str As String
        Dim StrCode As String
        Dim Res As String = ""
        StrCode = "Select Name  from master1 where [code] = " & Master_Code & ""
        Str = ""
        Dim Rs As New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
        Rs.Open(StrCode, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Str = ""
        If Rs.RecordCount > 0 Then
            Res = Rs.Fields(0).Value
        End If
' There is no Exit Function before this label, so the normal path also falls through here. Cleanup
' and the return value are therefore shared by the success and error paths.
ErrPart:
        ' Rs is tested for Nothing and for being open because an error may occur before Open has
        ' succeeded.
        If Rs IsNot Nothing AndAlso Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
        MasterCode2Name = Res
        Exit Function
    End Function
End Class
