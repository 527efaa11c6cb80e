' Rewrites item detail rows through ADODB on the shared connection KP_DBFY_Conn, building every
' SQL statement by joining values into text. In the price-wise and serial routines, rows are read
' into a client-side recordset, deleted from the table, then inserted again one by one from the
' cached copy. One recordset does the reading, and a second runs the delete and each insert in
' turn. The multi-costing routine instead empties its whole target table first. It then fills that
' table from one item's opening rows, numbering them from 0.
Imports System.Data.SqlClient
Imports ADODB


Partial Public Class NewMasterService


#Region "MRP Wise Item Details"
    ''' <summary>
    ''' Reads the opening price-wise rows (VchCode 0) of this bin and item in SrNo order, deletes
    ''' them, then inserts one opening row per row read.
    ''' </summary>
    Private Sub GetMRPWiseDetails(ByVal GridRowIndex As Integer, ByRef OpnItmInfo As NewMasterService.udtMasterOpnItemMCBin, ByRef BinCode As Long, Optional ByRef MasterCode As Long = 0)
        Dim i As Integer
        Dim ADORcdstemp As ADODB.Recordset
        Dim ADORcdstemp1 As New ADODB.Recordset
        Dim ADORcds As New ADODB.Recordset
        Dim ADOSQLmrp As String


        ADORcds.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If ADORcds.State = ADODB.ObjectStateEnum.adStateOpen Then ADORcds.Close()

        ADORcdstemp = New ADODB.Recordset
        ' A client-side cursor holds the rows read, so deleting them below leaves them readable.
        ADORcdstemp.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' MasterCode defaults to 0, so a call that omits it selects, and later deletes, the rows
        ' whose ItemCode is 0.
        ADOSQLmrp = "SELECT *  FROM ItemMRPWiseDetails  where vchcode = 0 and BinCode = " & BinCode & " and ItemCode = " & MasterCode & " order by SrNo "
        i = 0
        If ADORcds.State = ADODB.ObjectStateEnum.adStateOpen Then ADORcds.Close()
        ADORcdstemp.Open(ADOSQLmrp, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' Only the rows just read are deleted, after the read. BinCode is a Long, so it enters the
        ' SQL text as plain digits.
        ADORcds.Open("Delete from  ItemMRPWiseDetails  where vchcode = 0 and  bincode = " & BinCode & " and ItemCode = " & MasterCode & "  ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' Each cached row gives exactly one insert. The table therefore ends with as many rows for
        ' this bin and item as it held before. With no rows read, the loop does nothing.
        Do While ADORcdstemp.EOF = False
            ' ADO raises an error when Open is called on a recordset that is already open. Closing
            ' it first lets the one object run every statement in turn.
            If ADORcds.State = ADODB.ObjectStateEnum.adStateOpen Then ADORcds.Close()
            ' The 21 values fill the columns named, in order. The dated value fills two columns,
            ' ItemSrno is always 1, and V2 is always written as 0.
            ADORcds.Open("Insert into  ItemMRPWiseDetails (Vchcode, Vchtype, Rectype, VchNo, VchDate, Dated, ItemCode, MasterCode1, BinCode, ItemSrno, Srno, MainQty, AltQty, SubQty, MRP, SalePrice1, SalePrice2, SalePrice3, V1, V2, V3) VALUES ( 0," & ADORcdstemp.Fields("VchType").Value & ",0,'' ," & MasterStuctures.KP_DateQry(ADORcdstemp.Fields("Dated").Value, 0) & " ," & MasterStuctures.KP_DateQry(ADORcdstemp.Fields("Dated").Value, 0) & " , " & ADORcdstemp.Fields("ItemCode").Value & "," & ADORcdstemp.Fields("Mastercode1").Value & " ," & ADORcdstemp.Fields("BinCode").Value & " ,1, " & ADORcdstemp.Fields("Srno").Value & ", " & ADORcdstemp.Fields("MainQty").Value & "," & ADORcdstemp.Fields("AltQty").Value & " ," & ADORcdstemp.Fields("SubQty").Value & ", " & ADORcdstemp.Fields("MRP").Value & ", " & ADORcdstemp.Fields("SalePrice1").Value & ", " & ADORcdstemp.Fields("SalePrice2").Value & " ," & ADORcdstemp.Fields("SalePrice3").Value & ", " & ADORcdstemp.Fields("V1").Value & ", 0, " & ADORcdstemp.Fields("V3").Value & ") ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            i = i + 1
            ADORcdstemp.MoveNext()
        Loop
        ' Only the read recordset is closed here. ADORcds stays as the last statement left it.
        ADORcdstemp.Close()

    End Sub
    ''' <summary>
    ''' Reads every MasterSerialNumer row of one item, deletes them, then inserts each again with
    ''' the same eleven values. The client cursor set below keeps the read rows available after the
    ''' delete. ItemCode defaults to 0.
    ''' </summary>
    Private Sub GetItmSrnoDetails(Optional ByRef ItemCode As Long = 0)
        Dim i As Integer
        Dim ADORcdstemp As ADODB.Recordset
        Dim ADORcdstemp1 As New ADODB.Recordset
        Dim ADORcds As New ADODB.Recordset
        Dim ADOSQLmrp As String


        ADORcds.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If ADORcds.State = ADODB.ObjectStateEnum.adStateOpen Then ADORcds.Close()

        ADORcdstemp = New ADODB.Recordset
        ' A client-side cursor holds the rows read, so deleting them below leaves them readable.
        ADORcdstemp.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' The query has no ORDER BY, so the rows are put back in whatever order the server returns
        ' them.
        ADOSQLmrp = "SELECT *  FROM MasterSerialNumer  where ItemCode = " & ItemCode & "  "
        i = 0
        If ADORcds.State = ADODB.ObjectStateEnum.adStateOpen Then ADORcds.Close()
        ADORcdstemp.Open(ADOSQLmrp, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' Only this item's serial settings, just read, are deleted; every other item keeps its own.
        ADORcds.Open("Delete from  MasterSerialNumer  where ItemCode = " & ItemCode & "  ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        Do While ADORcdstemp.EOF = False
            If ADORcds.State = ADODB.ObjectStateEnum.adStateOpen Then ADORcds.Close()
            ' The INSERT names no columns, so the eleven values must match the table's column
            ' order and count exactly. A column added to or reordered in MasterSerialNumer changes
            ' what this statement does.
            ADORcds.Open("Insert into  MasterSerialNumer VALUES (" & ADORcdstemp.Fields("ItemCode").Value & "," & ADORcdstemp.Fields("ItemSerialType").Value & "," & ADORcdstemp.Fields("startingNumber").Value & "," & ADORcdstemp.Fields("RenumberFrequency").Value & "," & ADORcdstemp.Fields("structureName").Value & "," & ADORcdstemp.Fields("PurchaseMonth").Value & "," & ADORcdstemp.Fields("SaleMonth").Value & "," & ADORcdstemp.Fields("InstallationMonth").Value & "," & ADORcdstemp.Fields("TrackPurchase").Value & "," & ADORcdstemp.Fields("TrackSale").Value & "," & ADORcdstemp.Fields("TrackInstallation").Value & ") ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            i = i + 1
            ADORcdstemp.MoveNext()
        Loop
        ADORcdstemp.Close()

    End Sub

#End Region

#Region "Multi Costing Details"
    ''' <summary>
    ''' Fills MasterMCItem from the opening rows of one item, one row each, numbered from 0 in SrNo
    ''' order.
    ''' </summary>
    Private Sub GetMCDetails(ByVal GridRowIndex As Integer, ByRef OpnItmInfo As NewMasterService.udtMasterOpnItem, Optional ByRef ItemCode As Long = 0)

        Dim i As Integer
        Dim ADORcdstemp As ADODB.Recordset
        Dim ADORcdstemp1 As New ADODB.Recordset
        Dim ADORcds As New ADODB.Recordset
        Dim ADOSQLmrp As String


        ADORcds.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If ADORcds.State = ADODB.ObjectStateEnum.adStateOpen Then ADORcds.Close()
        ' This DELETE has no WHERE clause, so it clears the rows of every item, not only
        ' ItemCode's. It touches a different table from the read below, so running it first does
        ' not change what is read.
        ADORcds.Open("Delete from  MasterMCItem", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

        ADORcdstemp = New ADODB.Recordset
        ' ItemCode defaults to 0, which selects the opening rows whose MasterCode1 is 0.
        ADOSQLmrp = "SELECT *  FROM MasterOpnItem  where MasterCode1 = " & ItemCode & "  order by SrNo "
        i = 0
        If ADORcds.State = ADODB.ObjectStateEnum.adStateOpen Then ADORcds.Close()
        ADORcdstemp.Open(ADOSQLmrp, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        Do While ADORcdstemp.EOF = False
            If ADORcds.State = ADODB.ObjectStateEnum.adStateOpen Then ADORcds.Close()
            ' The first value is the running counter, not the row's SrNo. For example, the third
            ' row read is inserted with 0, 1 and then 2 as its first values in turn, so this row
            ' gets 2. The last three columns always start at 0.
            ADORcds.Open("Insert into  MasterMCItem VALUES (" & i & "," & ADORcdstemp.Fields("MasterCode2").Value & "," & ADORcdstemp.Fields("v1").Value & "," & ADORcdstemp.Fields("v2").Value & "," & ADORcdstemp.Fields("v3").Value & "," & ADORcdstemp.Fields("v4").Value & ",0,0,0) ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            i = i + 1
            ADORcdstemp.MoveNext()
        Loop
        ADORcdstemp.Close()
    End Sub
#End Region
End Class
