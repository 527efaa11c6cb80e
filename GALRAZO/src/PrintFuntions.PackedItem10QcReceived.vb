' Looks up single values for printing. Each public function takes a voucher code and a serial
' number and builds a SQL string from them. It runs that string on the shared ADO recordset
' GlobalConntion.KP_DBFY_Rs over KP_DBFY_Conn and returns the first column of the first row as a
' string. When no row comes back or the value is null, it returns an empty string. The Packed_*_10
' group reads tran2 rows fixed to srno=10 and trantype=8 and matched on v153, Item_Tracking_ID
' reads tran2 by srno alone, and the QC_* group reads VchQCItems by Vchcode and SrNo. Because
' every call reuses the one recordset, calls must run one at a time, and each call discards
' whatever that recordset held before.
Option Strict OFF
Option Explicit ON
Imports System
Imports System.Data.OleDb
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the MASTER1 name whose code is stored in V7 of the matching tran2 row. For
    ''' TMPVCHCODE=1234 and ItemSrno=3 the query filters vchcode=1234, srno=10, v153=3 and
    ''' trantype=8. ItemSrno is compared with v153, not with srno.
    ''' </summary>
    Public Function Packed_AltUnit_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_AltUnit_10 = ""
        Dim TMPSQL As String
        ' Both Long arguments are concatenated straight into the text as integer literals. IN
        ' rather than = means several matching tran2 rows can yield several MASTER1 rows, and only
        ' the first one returned is read below.
        TMPSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V7 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8)"
        ' State 1 is adStateOpen. The recordset is shared by every function here and is left open
        ' after each one returns, so it has to be closed before Open is called on it again, or ADO
        ' raises an error.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        ' With no matching row the function keeps the empty string assigned at the top.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the current row right after Open, the first one, is read. The null check
            ' matters because, under Option Strict Off, a DBNull assigned to the String result
            ' would fail the implicit conversion, so null columns fall back to an empty string
            ' instead.
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_AltUnit_10 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Returns V8 of the matching tran2 row as text produced by KPSubQtyFormat. It uses the same
    ''' vchcode, srno=10, v153 and trantype=8 filter as Packed_AltUnit_10.
    ''' </summary>
    Public Function Packed_SubQty_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_SubQty_10 = ""
        Dim TMPSQL As String
        ' There is no ORDER BY, so if more than one tran2 row matches, which one is read first is
        ' left to the database.
        TMPSQL = "select V8 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_SubQty_10 = KPSubQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function
    ''' <summary>
    ''' Same pattern as Packed_AltUnit_10, but it resolves the code held in V10 to its MASTER1 name.
    ''' </summary>
    Public Function Packed_SubUnit_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_SubUnit_10 = ""
        Dim TMPSQL As String
        TMPSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V10 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8)"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_SubUnit_10 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Returns T27 of the matching row after MasterParameterCode2Name turns it into a name.
    ''' Packed_Param2_10 to Packed_Param5_10 repeat this for T28 to T31, so parameter N reads column
    ''' T(26+N); for example, parameter 3 reads T29.
    ''' </summary>
    Public Function Packed_Param1_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_Param1_10 = ""
        Dim TMPSQL As String
        TMPSQL = "select T27 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' The raw column value is passed to MasterParameterCode2Name only when it is not null,
            ' so that helper never receives DBNull from this function.
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Param1_10 = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function
    Public Function Packed_Param2_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_Param2_10 = ""
        Dim TMPSQL As String
        TMPSQL = "select T28 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Param2_10 = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function
    Public Function Packed_Param3_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_Param3_10 = ""
        Dim TMPSQL As String
        TMPSQL = "select T29 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Param3_10 = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function
    Public Function Packed_Param4_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_Param4_10 = ""
        Dim TMPSQL As String
        TMPSQL = "select T30 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Param4_10 = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function
    ''' <summary>
    ''' Last of the parameter lookups: 5 + 26 gives column T31.
    ''' </summary>
    Public Function Packed_Param5_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_Param5_10 = ""
        Dim TMPSQL As String
        TMPSQL = "select T31 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Param5_10 = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function
    ''' <summary>
    ''' Returns V56 of the matching row, formatted by NumToWords.KPCurrencyFormat with a second
    ''' argument of 2. Packed_Amount_10 applies the same formatting to V19.
    ''' </summary>
    Public Function Packed_MRP_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_MRP_10 = ""
        Dim TMPSQL As String
        TMPSQL = "select V56 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_MRP_10 = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
        End If
    End Function
    ''' <summary>
    ''' Resolves the code in V35 to its MASTER1 name, using the same IN-subquery pattern as the unit
    ''' lookups. If the code matches no MASTER1 record, the result stays empty.
    ''' </summary>
    Public Function Packed_Supplier_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_Supplier_10 = ""
        Dim TMPSQL As String
        TMPSQL = "select name from master1 where code in (select V35 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8)"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Supplier_10 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Returns T25 as stored, with no formatting. Packed_BCN_10 does the same for T26, and
    ''' Packed_TrackingId_10 does the same for TrackId.
    ''' </summary>
    Public Function Packed_LotNo_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_LotNo_10 = ""
        Dim TMPSQL As String
        TMPSQL = "select T25 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' The Object value from the field is converted to String implicitly, which Option
            ' Strict Off permits.
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_LotNo_10 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Reads TrackId under the srno=10, trantype=8 filter. Compare Item_Tracking_ID, which matches
    ''' the given serial number against srno itself.
    ''' </summary>
    Public Function Packed_TrackingId_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_TrackingId_10 = ""
        Dim TMPSQL As String
        TMPSQL = "select TrackId from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_TrackingId_10 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    Public Function Packed_BCN_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_BCN_10 = ""
        Dim TMPSQL As String
        TMPSQL = "select T26 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_BCN_10 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Returns V19 of the matching row as currency text through NumToWords.KPCurrencyFormat with
    ''' argument 2. A null V19 gives an empty string rather than a formatted amount.
    ''' </summary>
    Public Function Packed_Amount_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim Tmp_LStr_ItemName As String
        Packed_Amount_10 = ""
        Dim TMPSQL As String
        TMPSQL = "select V19 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Amount_10 = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
        End If
    End Function
    ''' <summary>
    ''' Unlike the Packed functions, ItemSrno is compared with srno directly and trantype is not
    ''' filtered, so a row of any trantype with that serial number qualifies. For TMPVCHCODE=1234
    ''' and ItemSrno=3 the text ends with vchcode=1234 and srno=3; the trailing empty-string
    ''' concatenation adds nothing.
    ''' </summary>
    Public Function Item_Tracking_ID(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Item_Tracking_ID = ""
        Dim TMPSQL, Tmp_LStr_ItemName As String
        TMPSQL = "select trackid from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & ItemSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Item_Tracking_ID = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Finds the VchQCItems row by Vchcode and SrNo and returns the Name of the MASTER1 record
    ''' whose code is in its ItemCode. QC_ItemAlias and QC_ItemPrintName read Alias and PrintName of
    ''' that same record.
    ''' </summary>
    Public Function QC_ItemName(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String 'Name
        QC_ItemName = ""
        Dim TMPSQL As String
        Dim Tmp_LStr_ItemName As String
        ' If no VchQCItems row matches, the subquery is empty, no MASTER1 row is returned, and the
        ' result stays an empty string.
        TMPSQL = "select name from master1 where code in (select ItemCode from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then QC_ItemName = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    Public Function QC_ItemAlias(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String 'Alias
        QC_ItemAlias = ""
        Dim TMPSQL As String
        Dim Tmp_LStr_ItemName As String
        TMPSQL = "select Alias from master1 where code in (select ItemCode from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then QC_ItemAlias = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    Public Function QC_ItemPrintName(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String 'PrintName
        QC_ItemPrintName = ""
        Dim TMPSQL As String
        Dim Tmp_LStr_ItemName As String
        TMPSQL = "select PrintName from master1 where code in (select ItemCode from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then QC_ItemPrintName = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Same lookup as QC_ItemName, but it goes through MCCode instead of ItemCode and returns the
    ''' MASTER1 name for that code.
    ''' </summary>
    Public Function QC_Location(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Location = ""
        Dim TMPSQL As String
        Dim Tmp_LStr_ItemName As String
        TMPSQL = "select name from master1 where code in (select MCCode from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then QC_Location = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Returns V1 of the VchQCItems row formatted by KPMainQtyFormat. QC_Rec_Alt_Qty reads V2
    ''' through KPAltQtyFormat instead.
    ''' </summary>
    Public Function QC_Rec_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Rec_Main_Qty = ""
        Dim TMPSQL, Tmp_LStr_ItemName As String
        TMPSQL = "select V1 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then QC_Rec_Main_Qty = KPMainQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function
    ''' <summary>
    ''' Like every function here, this leaves the shared recordset open on its result after
    ''' returning. The next lookup of any kind closes it before running its own query.
    ''' </summary>
    Public Function QC_Rec_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Rec_Alt_Qty = ""
        Dim TMPSQL, Tmp_LStr_ItemName As String
        TMPSQL = "select V2 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Tmp_LStr_ItemName = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then QC_Rec_Alt_Qty = KPAltQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function
End Class
