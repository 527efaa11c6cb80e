' Declares structures that group account, stock, bin, TDS/TCS and purchase-voucher figures, and a
' set of lookups that each read one column of one row by code or name from master1, usercontrol,
' BlendMaster, PreDefineParameter, Tran1 or vchitemRef. Each lookup builds its SQL by
' concatenation, opens a client-side ADODB recordset on a shared connection and returns the first
' row's first field. When no row comes back it returns a default, and that default differs per
' method: 0, -1, True, an empty string, a fixed text or a date the caller passes in. Some methods
' trap errors with On Error and fall through to the same default, while the rest let errors reach
' the caller. The delete and next-code helpers run their statements directly on the same
' connection.
Partial Public Class MasterService

	''' <summary>
	''' Groups several account balance figures as Double values, with AccountBalanceString holding a
	''' text form alongside them.
	''' </summary>
	Public Structure udtAccBalance
		Dim AccountBalance As Double
		Dim AccountCurrencyBalance As Double
		Dim AccountBalanceString As String
		Dim NetSaleBalance As Double
		Dim ReceiptBalance As Double
	End Structure

	''' <summary>
	''' AccountHeadPost is an array field, so in a new instance it is Nothing until it is sized with
	''' ReDim or assigned.
	''' </summary>
	Public Structure udtDiscountMarkupAccounts
		Dim AccountHeadPost() As Long
	End Structure

    ''' <summary>
    ''' Three pairs of day and quantity limits (max, min, reorder), all held as Double.
    ''' </summary>
    Public Structure udtItemCriticalLevel
		Dim MaxDays As Double
		Dim MaxQty As Double
		Dim MinDays As Double
		Dim MinQty As Double
		Dim ReOrdDays As Double
		Dim ReOrdQty As Double
	End Structure

	Public Structure udtMasterBarcodePriority
		Dim SearchBarcode As String
		Dim BarcodePriority As Double
		Dim ItemName As String
	End Structure

	''' <summary>
	''' udtParameterStkBalance, udtStkBalanceBudle and udtBinStkBalance have identical fields but
	''' are separate types, so a value of one cannot be assigned to another without copying field by
	''' field.
	''' </summary>
	Public Structure udtParameterStkBalance
		Dim StkBalance As Double
		Dim MainStkBalance As Double
		Dim AltStkBalance As Double
		Dim SubStkBalance As Double
		Dim StkBalanceString As String
	End Structure

	''' <summary>
	''' Holds two parallel sets of the same five stock fields, the second set marked by the 2
	''' suffix.
	''' </summary>
	Public Structure udtStkBalance
		Dim StkBalance As Double
		Dim MainStkBalance As Double
		Dim AltStkBalance As Double
		Dim SubStkBalance As Double
		Dim StkBalanceString As String
		Dim StkBalance2 As Double
		Dim MainStkBalance2 As Double
		Dim AltStkBalance2 As Double
		Dim SubStkBalance2 As Double
		Dim StkBalanceString2 As String
	End Structure

	Public Structure udtStkBalanceBudle
		Dim StkBalance As Double
		Dim MainStkBalance As Double
		Dim AltStkBalance As Double
		Dim SubStkBalance As Double
		Dim StkBalanceString As String
	End Structure

	Public Structure udtTDSTCSConfig
		Dim ThreasholdLimit As Double
		Dim TDSWithPANPer As Double
		Dim TDSWithoutPANPer As Double
		Dim SurChargePer As Double
	End Structure

	Public Structure udtBinStkBalance
		Dim StkBalance As Double
		Dim MainStkBalance As Double
		Dim AltStkBalance As Double
		Dim SubStkBalance As Double
		Dim StkBalanceString As String
	End Structure

	Public Structure udtBinMcCurrStock
		Dim BinMainQty As Double
		Dim BinAltQty As String
		Dim BinSubQty As String
	End Structure

	Public Structure udtPurchaseVch_Details
		Dim VchCode As Long
		Dim VchDate As Date
		Dim VchTaxableAmt As Double
		Dim IGSTAmt As Double
		Dim CGSTAmt As Double
		Dim SGSTAmt As String
		Dim Response As String
		Dim DateString As String
	End Structure
	''' <summary>
	''' Any error, including a failed open, jumps to Whid and returns the empty default, so a caller
	''' cannot tell a missing row from a failure.
	''' </summary>
	Public Function BlendMasterCode2Name(ByVal Master_Code As Long) As String
		On Error GoTo Whid
		Dim Name As String = ""
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		' The code is a Long and is concatenated directly, so the query text carries a plain
		' number; code 42 gives "... where [code] = 42".
		sSQL = "Select Name  from BlendMaster where [code] = " & Master_Code & ""
		nItemRs = New ADODB.Recordset
		' A client-side cursor makes RecordCount report the real row count; a server-side cursor
		' can report -1, and the > 0 test would then skip a found row.
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Dim temp As String = ""
		' Only the first returned row is read; if several rows share the code, the rest are
		' ignored.
		If nItemRs.RecordCount > 0 Then Name = nItemRs.Fields(0).Value

Whid:
		Return Name
	End Function

	''' <summary>
	''' Uses KP_DB_Conn rather than the KP_DBFY_Conn used by the master1 lookups; returns "" on no
	''' match or on error.
	''' </summary>
	Public Function UserCode2Name(ByVal User_Code As Long) As String
		On Error GoTo Whid
		Dim User_name As String = ""
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset

		sSQL = "select name from usercontrol where srno = " & User_Code & ""

		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DB_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nItemRs.RecordCount > 0 Then
			User_name = nItemRs.Fields(0).Value
		End If
Whid:
		Return User_name
	End Function

	''' <summary>
	''' The inverse of UserCode2Name; returns 0 when no user matches or when any error occurs.
	''' </summary>
	Public Function UserName2Code(ByVal User_name As String) As Long
		On Error GoTo Whid
		Dim User_Code As Long = 0
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		' Each apostrophe is doubled, so a name such as ab'c becomes 'ab''c' in the SQL and is
		' matched literally instead of ending the string.
		sSQL = "select srno  from usercontrol where name = '" & Replace(User_name, "'", "''") & "'"
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DB_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nItemRs.RecordCount > 0 Then
			User_Code = nItemRs.Fields(0).Value
		End If
Whid:
		Return User_Code
	End Function

	''' <summary>
	''' Reads flag b6 of the master1 row; the result is False when the row is missing or the read
	''' fails.
	''' </summary>
	Public Function GetCheckItemParameter_Enable(ByVal Master_Code As Long) As Boolean
		On Error GoTo Whid
		Dim Enable As Boolean = False
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		sSQL = "Select b6  from master1 where [code] = " & Master_Code & ""
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Dim temp As String = ""
		' The field value is converted implicitly to Boolean, so any nonzero stored value becomes
		' True.
		If nItemRs.RecordCount > 0 Then Enable = nItemRs.Fields(0).Value
Whid:
		Return Enable
	End Function

	''' <summary>
	''' Follows the same pattern as GetCheckItemParameter_Enable but reads b7.
	''' </summary>
	Public Function GetCheckItemSrno_Enable(ByVal Master_Code As Long) As Boolean
		On Error GoTo Whid
		Dim Enable As Boolean = False
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		sSQL = "Select b7  from master1 where [code] = " & Master_Code & ""
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Dim temp As String = ""
		If nItemRs.RecordCount > 0 Then Enable = nItemRs.Fields(0).Value
Whid:
		Return Enable
	End Function

	''' <summary>
	''' Defaults to True rather than False, so a missing item or a failed query is reported as
	''' maintaining stock.
	''' </summary>
	Public Function ItemMasterMaintainStk(ByVal Master_Code As Long) As Boolean
		On Error GoTo Whid
		Dim Maintain As Boolean = True
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		sSQL = "Select b18  from master1 where [code] = " & Master_Code & ""
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Dim temp As String = ""
		If nItemRs.RecordCount > 0 Then Maintain = nItemRs.Fields(0).Value
Whid:
		Return Maintain
	End Function

	''' <summary>
	''' Returns -1 when nothing is found or when an error occurs.
	''' </summary>
	Public Function MasterCode2PayeeCategory(ByVal Master_Code As Long) As Long
		On Error GoTo Whid
		Dim Payee_Category As Long = -1
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		' The b9 = -1 filter returns v36 only for rows whose b9 is -1; for any other b9 no row
		' comes back and the -1 default stands.
		sSQL = "Select v36  from master1 where [code] = " & Master_Code & " and [b9]=-1"
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Dim temp As String = ""
		If nItemRs.RecordCount > 0 Then Payee_Category = nItemRs.Fields(0).Value
Whid:
		Return Payee_Category
	End Function

	''' <summary>
	''' Uses the same b9 = -1 filter as MasterCode2PayeeCategory but reads v64 and falls back to 0.
	''' </summary>
	Public Function MasterCode2TDSAccount(ByVal Master_Code As Long) As Long
		On Error GoTo Whid
		Dim TDSMaster_Code As Long = 0
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		sSQL = "Select v64  from master1 where [code] = " & Master_Code & " and [b9]=-1"
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Dim temp As String = ""
		If nItemRs.RecordCount > 0 Then TDSMaster_Code = nItemRs.Fields(0).Value
Whid:
		Return TDSMaster_Code
	End Function

	''' <summary>
	''' Reads b9 without a filter. A missing row, a zero value or an error gives False; any other
	''' value, such as -1 or 1, gives True.
	''' </summary>
	Public Function MasterCode2TDSApplicable(ByVal Master_Code As Long) As Boolean
		On Error GoTo Whid
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		Dim Value As Boolean = False
		sSQL = "Select b9  from master1 where [code] = " & Master_Code & " "
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Dim temp As String = ""
		If nItemRs.RecordCount > 0 Then
			' Returning here skips Whid, but it gives the same False that Value already holds.
			If nItemRs.Fields(0).Value = 0 Then Return False
			Value = True
		End If
Whid:
		Return Value
	End Function

	''' <summary>
	''' Applies the same rule as MasterCode2TDSApplicable to column B10.
	''' </summary>
	Public Function MasterCode2TCSApplicable(ByVal Master_Code As Long) As Boolean
		On Error GoTo Whid
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		Dim Value As Boolean = False
		sSQL = "Select B10  from master1 where [code] = " & Master_Code & " "
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Dim temp As String = ""
		If nItemRs.RecordCount > 0 Then
			If nItemRs.Fields(0).Value = 0 Then Return False
			Value = True
		End If
Whid:
		Return Value
	End Function

	''' <summary>
	''' Looks up by MasterCode in PreDefineParameter rather than master1; returns "" on no match or
	''' on error.
	''' </summary>
	Public Function MasterCode2ParaName(ByVal Master_Code As Long) As String
		On Error GoTo Whid
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		Dim Value As String = ""
		sSQL = "Select Name  from PreDefineParameter where [MasterCode] = " & Master_Code & ""
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Dim temp As String = ""
		If nItemRs.RecordCount > 0 Then
			Value = nItemRs.Fields(0).Value
		End If
Whid:
		Return Value
	End Function

	''' <summary>
	''' Has no On Error handler, so a failed query or an unconvertible v1 value raises to the caller
	''' instead of returning 0.
	''' </summary>
	Public Function MasterTaxCategry2Goods_Service(ByVal Master_Code As Long) As Integer
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		Dim Value As Integer = 0
		sSQL = "Select v1  from master1 where [code] = " & Master_Code & ""
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Dim temp As String = ""
		If nItemRs.RecordCount > 0 Then
			Value = nItemRs.Fields(0).Value
		End If
		Return Value
	End Function

	''' <summary>
	''' A reverse lookup: it finds a master1 row whose v1 equals the given code and whose b2 is -1,
	''' and returns that row's Code, or 0 when there is none. The query has no ORDER BY, so if
	''' several rows match, whichever comes first is used.
	''' </summary>
	Public Function MasterMC2BinDefCode(ByVal Master_Code As Long) As Long

		Dim Value2 As String
		Dim nSalebilledRs3 As ADODB.Recordset
		Dim ReturnValue As Long = 0
		Value2 = ""
		nSalebilledRs3 = New ADODB.Recordset
		Dim sSQL As String = "SELECT Code  FROM master1 where v1 = " & Master_Code & " and b2 = -1"
		nSalebilledRs3.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nSalebilledRs3.State = ADODB.ObjectStateEnum.adStateOpen Then nSalebilledRs3.Close()
		nSalebilledRs3.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nSalebilledRs3.RecordCount > 0 Then
			ReturnValue = nSalebilledRs3.Fields(0).Value
		End If
		Return ReturnValue
	End Function

	''' <summary>
	''' Reads v1 of the given row, the link that MasterMC2BinDefCode searches in the other
	''' direction; there is no error handler, so failures raise.
	''' </summary>
	Public Function MasterBin2Def_MC_Code(ByVal Master_Code As Long) As Long

		Dim Value2 As String
		Dim nSalebilledRs3 As ADODB.Recordset
		Dim ReturnValue As Long = 0
		Value2 = ""
		Dim sSQL As String = "SELECT v1  FROM master1 where Code = " & Master_Code & " "
		nSalebilledRs3 = New ADODB.Recordset
		nSalebilledRs3.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nSalebilledRs3.State = ADODB.ObjectStateEnum.adStateOpen Then nSalebilledRs3.Close()
		nSalebilledRs3.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nSalebilledRs3.RecordCount > 0 Then
			ReturnValue = nSalebilledRs3.Fields(0).Value
		End If
		Return ReturnValue
	End Function

	''' <summary>
	''' Returns Alias, or "" when no row matches; there is no error handler, so failures raise.
	''' </summary>
	Public Function MasterCode2Alias(ByVal Master_Code As Long) As String
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		Dim Value As String = ""
		Dim Value2 As String = ""
		sSQL = "Select Alias  from master1 where [code] = " & Master_Code & ""
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nItemRs.RecordCount > 0 Then
			Value = nItemRs.Fields(0).Value
		End If
		Return Value
	End Function

	''' <summary>
	''' The argument is matched against vchcode in Tran1, not against a master code; the result is
	''' that voucher's SeriesCode, or 0 when there is none.
	''' </summary>
	Public Function VchCode2SeriesCode(ByVal Master_Code As Long) As Long
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		Dim Value As Long = 0
		Dim Value2 As String = ""
		sSQL = "Select SeriesCode  from Tran1 where [vchcode] = " & Master_Code & ""
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nItemRs.RecordCount > 0 Then
			Value = nItemRs.Fields(0).Value
		End If
		Return Value
	End Function

	''' <summary>
	''' A code of 0 exits early, so no delete is ever issued for code 0. Only the master1 row is
	''' removed; rows in other tables that refer to it are left alone.
	''' </summary>
	Public Sub MasterCode2Delete(ByVal MasterCode As Long)
		If MasterCode = 0 Then Exit Sub

		KP_DBFY_Conn.Execute("delete   from master1 where code = " & MasterCode)
	End Sub

	''' <summary>
	''' Removes the code from Master1 and from each listed settings table keyed by the same number.
	''' The statements run one after another with no transaction here, so an error part-way leaves
	''' the earlier deletes applied and the error passes to the caller.
	''' </summary>
	Public Sub SeriesCodeDelete(ByVal MasterCode As Long)
		If MasterCode = 0 Then Exit Sub

		KP_DBFY_Conn.Execute("delete   from Master1 where code = " & MasterCode)
		KP_DBFY_Conn.Execute("delete   from SeriesConfig where code = " & MasterCode)
		KP_DBFY_Conn.Execute("delete   from SeriesConfig2 where code = " & MasterCode)
		KP_DBFY_Conn.Execute("delete   from GridSetting where SeriesCode = " & MasterCode)
		KP_DBFY_Conn.Execute("delete   from SeriesSideWays where code = " & MasterCode)
		KP_DBFY_Conn.Execute("delete   from MasterAddFldDesc where MasterCode = " & MasterCode)
		KP_DBFY_Conn.Execute("delete   from MasterOptional where MasterCode = " & MasterCode)
	End Sub

	''' <summary>
	''' Returns the highest Code plus one. An aggregate without GROUP BY yields one row even on an
	''' empty table, where MAX is NULL, giving 0 + 1 = 1; with a highest code of 57 the result is
	''' 58.
	''' </summary>
	Public Function MasterMaxCode() As Long
		Dim nItemRs As ADODB.Recordset
		Dim MaxCode As Long = 0
		Dim sSQL As String = "Select Max(Code) from master1 "
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nItemRs.RecordCount > 0 Then
			' The IsDBNull check is needed because the NULL that MAX returns on an empty table
			' cannot take part in the + 1.
			MaxCode = If(IsDBNull(nItemRs.Fields(0).Value), 0, nItemRs.Fields(0).Value) + 1
		End If

		nItemRs = Nothing
		Return MaxCode
	End Function
	''' <summary>
	''' Applies the same next-code rule to PreDefineParameter.MasterCode; the default of 1 makes an
	''' empty table also yield 1.
	''' </summary>
	Public Function ParaMaxCode() As Long
		Dim nItemRs As ADODB.Recordset
		Dim MaxCode As Long = 1
		Dim sSQL As String = "Select Max(MasterCode) from PreDefineParameter "
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nItemRs.RecordCount > 0 Then
			If IsDBNull(nItemRs.Fields(0).Value) = False Then
				MaxCode = nItemRs.Fields(0).Value + 1
			End If
		End If

		nItemRs = Nothing
		Return MaxCode
	End Function

	''' <summary>
	''' Finds the record by exact name and master type, reads its v4 code and passes it to
	''' MasterCode2Name for the text returned.
	''' </summary>
	Public Function MasterItmGrpCateory(ByVal MasterName As String, ByVal MasterType As Integer) As String
		Dim nItemRs As ADODB.Recordset
		Dim CatAns As String = "<<---None--->>"
		Dim GroupCode As Long
		Dim Catcode As Long
		Dim sQl As String = "Select v4  from master1 where [Name] = '" & Replace(MasterName, "'", "''") & "' and Mastertype = " & MasterType
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sQl, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nItemRs.RecordCount > 0 Then
			CatAns = MasterCode2Name(nItemRs.Fields(0).Value)
		End If
		' An empty name from that call is replaced by the same <<---None--->> text used when no
		' record matches, so the method never returns an empty string.
		If CatAns = "" Then
			CatAns = "<<---None--->>"
		End If

		Return CatAns
	End Function

	''' <summary>
	''' Returns column t1 of the record matched by name and type, or "" when none matches.
	''' </summary>
	Public Function MasterItmGrpHSNCode(ByVal MasterName As String, ByVal MasterType As Integer) As String
		Dim nItemRs As ADODB.Recordset
		Dim HSNCode As String = ""
		Dim GroupCode As Long
		Dim Catcode As Long
		Dim sQl As String = "Select t1  from master1 where [Name] = '" & Replace(MasterName, "'", "''") & "' and Mastertype = " & MasterType
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sQl, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nItemRs.RecordCount > 0 Then
			HSNCode = nItemRs.Fields(0).Value
		End If

		Return HSNCode
	End Function

	''' <summary>
	''' Adds the summed v12 of all mastertype 2 records to the summed v8 of the tran2 rows posted
	''' against them. A nonzero total produces a message carrying its absolute amount; a zero total
	''' returns "".
	''' </summary>
	Public Function GetTrialBalance() As String

		Dim Narration As String = ""
		Dim nItemRs As ADODB.Recordset
		Dim ClosingBalance As Double
		Dim OpenBalance As Double
		Dim sSQL As String
		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		OpenBalance = 0
		' SUM returns NULL when no rows match, and the IsDBNull checks below turn that into 0.
		sSQL = "select sum(v12) as opnBal from master1 where mastertype=2"
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nItemRs.RecordCount > 0 Then
			If IsDBNull(nItemRs.Fields("opnBal").Value) = False Then OpenBalance = nItemRs.Fields("opnBal").Value
		End If

		' The same recordset object is reused, so it must be closed before the second query opens
		' on it.
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		ClosingBalance = 0
		Dim LedDr As Double = 0
		Dim LedCr As Double = 0
		sSQL = "select sum(v8) as DrBal from tran2 where mastercode1 in (select code from master1 where  mastertype=2)"
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nItemRs.RecordCount > 0 Then
			If IsDBNull(nItemRs.Fields("DrBal").Value) = False Then LedDr = nItemRs.Fields("DrBal").Value
		End If
		ClosingBalance = LedDr + OpenBalance
		If ClosingBalance = 0 Then
			Narration = ""
		ElseIf ClosingBalance < 0 Then
			' A negative total is flipped so the message shows a positive amount. For example, an
			' opening total of 1000 plus postings of -1250 gives -250, and the text reports 250
			' formatted to 2 decimals.
			Narration = "Difference in Trial Balance for " & NumToWords.KPCurrencyFormat(ClosingBalance * (-1), 2)
		Else
			Narration = "Difference in Trial Balance for " & NumToWords.KPCurrencyFormat(ClosingBalance, 2)
		End If

		Return Narration
	End Function

	''' <summary>
	''' Converts b44 to Boolean and returns False when no row matches; there is no error handler, so
	''' failures raise.
	''' </summary>
	Public Function IsMasterDeactivate(ByVal Code As Long) As Boolean
		Dim sSQL As String
		Dim nItemRs As ADODB.Recordset
		Dim bAns As Boolean = False
		sSQL = "Select b44  from master1 where code=" & Code & ""

		nItemRs = New ADODB.Recordset
		nItemRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nItemRs.State = ADODB.ObjectStateEnum.adStateOpen Then nItemRs.Close()
		nItemRs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

		If nItemRs.RecordCount > 0 Then
			bAns = nItemRs.Fields(0).Value
		End If
		nItemRs.Close()

		Return bAns
	End Function

	''' <summary>
	''' Dated is the fallback and is returned unchanged when no Method = 1 row exists; although it
	''' is passed ByRef, the method never writes to it.
	''' </summary>
	Public Function Refcode2DueDate(ByVal Refcode As Long, ByRef Dated As Date) As Date

		Dim Value2 As String
		Dim nSalebilledRs3 As ADODB.Recordset
		Dim ReturnValue As Date = Dated
		Value2 = ""
		' Only Method 1 rows for the reference are considered, and the DueDate of the first one
		' returned is used.
		Dim sSQL As String = "Select DueDate  from vchitemRef where Refcode=" & Refcode & " and Method = 1 "
		nSalebilledRs3 = New ADODB.Recordset
		nSalebilledRs3.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		If nSalebilledRs3.State = ADODB.ObjectStateEnum.adStateOpen Then nSalebilledRs3.Close()
		nSalebilledRs3.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		If nSalebilledRs3.RecordCount > 0 Then
			ReturnValue = nSalebilledRs3.Fields(0).Value
		End If

		nSalebilledRs3.Close()
		Return ReturnValue
	End Function
End Class
