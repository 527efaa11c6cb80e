' Reloads the opening-stock bin rows of one grid row of an item, and each bin's serial number
' rows, into the in-memory opening-item structures, rewriting the table rows as it goes.
' GetBinDetails reads the MasterBinItem rows with vchcode and vchtype 0 and deletes them. For each
' row it fills one udtItemBinRef entry, inserts the row again, then calls the serial, batch,
' parameter and MRP loaders with that entry and its bin code. GetSerialNumberDetails does the same
' read, delete and re-insert on ItemSerialNumer, keyed by bin and item code, and fills the bin
' entry's udtItemSRNoRef. Both use the shared connection KP_DBFY_Conn and build their SQL by
' concatenation, so the item and bin codes go straight into the WHERE clauses.
Option Strict Off
Option Explicit On

Imports KP_DBFY_CLASS
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class NewMasterService
    

    ''' <summary>
    ''' Rebuilds the opening-stock serial number rows for one bin of an item and copies each one
    ''' into OpnItmInfo.udtItemSRNoRef in GridSN order: the rows are read, deleted and inserted
    ''' again.
    ''' </summary>
    Private Sub GetSerialNumberDetails(ByVal GridRowIndex As Integer, ByRef OpnItmInfo As udtMasterOpnItemMCBin, ByRef BinCode As Long, Optional ByRef MasterCode As Long = 0)


        Dim udtLoadRS As ADODB.Recordset
        Dim udtNRS As ADODB.Recordset
        Dim udtDelRS1 As ADODB.Recordset

        Dim SQLStr As String
        Dim PointSeries As Integer


        udtDelRS1 = New ADODB.Recordset
        udtNRS = New ADODB.Recordset
        udtNRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' An ADODB Recordset must be closed before it can be opened again, and State 1 is
        ' adStateOpen; a freshly created recordset is closed, so this first check has no effect.
        If udtNRS.State = 1 Then udtNRS.Close()

        udtLoadRS = New ADODB.Recordset
        ' A client-side cursor holds the rows read, so deleting them below leaves them readable.
        udtLoadRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' Opening-stock rows carry vchcode 0. If MasterCode is left at its default 0, the query
        ' matches rows whose ItemCode is 0. Ordering by GridSN makes the array index follow grid
        ' order, e.g. GridSN 1, 2 and 5 land at indexes 0, 1 and 2.
        SQLStr = "SELECT *  FROM ItemSerialNumer  where vchcode = 0 and BinCode = " & BinCode & " and ItemCode = " & MasterCode & " order by GridSN "
        ' PointSeries is the next array index to fill and, when the loop ends, the count of rows
        ' copied.
        PointSeries = 0

        If udtNRS.State = 1 Then udtNRS.Close()
        udtLoadRS.Open(SQLStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' Only the rows just read are deleted, after the read, so each insert below puts one back
        ' and the bin's other items and vouchers keep theirs.
        udtNRS.Open("Delete from  ItemSerialNumer  where vchcode = 0 and  bincode = " & BinCode & " and ItemCode = " & MasterCode & "  ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

        ' With no matching rows the loop never runs, so udtItemSRNoRef is not resized and keeps
        ' whatever it held on entry, even though the delete has already run.
        Do While Not udtLoadRS.EOF

            ' The array is sized one past the current index, so after each row it ends with one
            ' unfilled slot: after three rows its bounds are 0 to 3 and slot 3 is empty.
            ReDim Preserve OpnItmInfo.udtItemSRNoRef(PointSeries + 1)
            OpnItmInfo.udtItemSRNoRef(PointSeries).VchCode = udtLoadRS.Fields("VchCode").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).VchType = udtLoadRS.Fields("VchType").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).VchNo = udtLoadRS.Fields("VchNo").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).VchItemSN = udtLoadRS.Fields("VchItemSN").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Dated = udtLoadRS.Fields("Dated").Value

            OpnItmInfo.udtItemSRNoRef(PointSeries).ItemCode = udtLoadRS.Fields("ItemCode").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).MCCode = udtLoadRS.Fields("MCCode").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).BINCode = udtLoadRS.Fields("BINCode").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).GridSN = udtLoadRS.Fields("GridSN").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).AutoSrNo = udtLoadRS.Fields("AutoSrNo").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).MonthVal = udtLoadRS.Fields("MonthVal").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).WarrantyMonth = udtLoadRS.Fields("WarrantyMonth").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).SerialNum = udtLoadRS.Fields("SerialNo").Value
            ' Dated is copied into both Dated and SerialDate, and the insert below writes
            ' SerialDate back as the row's Dated through KP_DateQry.
            OpnItmInfo.udtItemSRNoRef(PointSeries).SerialDate = udtLoadRS.Fields("Dated").Value

            OpnItmInfo.udtItemSRNoRef(PointSeries).AltUnit = udtLoadRS.Fields("AltQty").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).SubUnit = udtLoadRS.Fields("SubQty").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).MRP = udtLoadRS.Fields("MRP").Value
            ' Each sale price is passed through NumToWords.KPCurrencyFormat with 2 before it is
            ' stored. That stored value, not the raw field, is what the insert writes back,
            ' unquoted.
            OpnItmInfo.udtItemSRNoRef(PointSeries).SalePrice1 = NumToWords.KPCurrencyFormat(udtLoadRS.Fields("SalePrice1").Value, 2)
            OpnItmInfo.udtItemSRNoRef(PointSeries).SalePrice2 = NumToWords.KPCurrencyFormat(udtLoadRS.Fields("SalePrice2").Value, 2)
            OpnItmInfo.udtItemSRNoRef(PointSeries).SalePrice3 = NumToWords.KPCurrencyFormat(udtLoadRS.Fields("SalePrice3").Value, 2)

            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc1 = udtLoadRS.Fields("Des1").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc2 = udtLoadRS.Fields("Des2").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc3 = udtLoadRS.Fields("Des3").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc4 = udtLoadRS.Fields("Des4").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc5 = udtLoadRS.Fields("Des5").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc6 = udtLoadRS.Fields("Des6").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc7 = udtLoadRS.Fields("Des7").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc8 = udtLoadRS.Fields("Des8").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc9 = udtLoadRS.Fields("Des9").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc10 = udtLoadRS.Fields("Des10").Value

            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc11 = udtLoadRS.Fields("Des11").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc12 = udtLoadRS.Fields("Des12").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc13 = udtLoadRS.Fields("Des13").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc14 = udtLoadRS.Fields("Des14").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc15 = udtLoadRS.Fields("Des15").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc16 = udtLoadRS.Fields("Des16").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc17 = udtLoadRS.Fields("Des17").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc18 = udtLoadRS.Fields("Des18").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc19 = udtLoadRS.Fields("Des19").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Desc20 = udtLoadRS.Fields("Des20").Value

            ' The numeric columns v1 to v4 are read into MainAmount, MainAfterDiscount,
            ' MainRsCosting and Supplier, and the insert writes them back to V1 to V4 in the same
            ' order.
            OpnItmInfo.udtItemSRNoRef(PointSeries).MainAmount = udtLoadRS.Fields("v1").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).MainAfterDiscount = udtLoadRS.Fields("v2").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).MainRsCosting = udtLoadRS.Fields("v3").Value
            OpnItmInfo.udtItemSRNoRef(PointSeries).Supplier = udtLoadRS.Fields("v4").Value


            ' The insert names the columns its values fill; MainPrice, AltPrice, SubPrice, V5 and
            ' Supplier keep their defaults.
            If udtNRS.State = 1 Then udtNRS.Close()
            ' Values come from the array entry just filled. VchCode, VchType and VchNo are fixed
            ' at 0, 0 and an empty string, and MainQty is written as 1. Text is quoted with single
            ' quotes doubled, so a serial AB'1 is sent as 'AB''1'; numbers go in unquoted. No
            ' transaction is opened here, so if an insert raises an error, the later rows already
            ' deleted are not written back.
            udtNRS.Open("Insert into  ItemSerialNumer (VchCode, VchType, VchNo, VchItemSN, Dated, ItemCode, MCCode, BinCode, GridSN, SerialNo, AutoSrNo, MonthVal, WarrantyMonth, MainQty, AltQty, SubQty, MRP, SalePrice1, SalePrice2, SalePrice3, Des1, Des2, Des3, Des4, Des5, Des6, Des7, Des8, Des9, Des10, Des11, Des12, Des13, Des14, Des15, Des16, Des17, Des18, Des19, Des20, V1, V2, V3, v4) VALUES ( 0,0,''," & OpnItmInfo.udtItemSRNoRef(PointSeries).VchItemSN & " ," & KP_DateQry(OpnItmInfo.udtItemSRNoRef(PointSeries).SerialDate, 0) & " , " & OpnItmInfo.udtItemSRNoRef(PointSeries).ItemCode & "," & OpnItmInfo.udtItemSRNoRef(PointSeries).MCCode & "," & OpnItmInfo.udtItemSRNoRef(PointSeries).BINCode & " , " & OpnItmInfo.udtItemSRNoRef(PointSeries).GridSN & ", '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).SerialNum, "'", "''") & "', " & OpnItmInfo.udtItemSRNoRef(PointSeries).AutoSrNo & ", " & OpnItmInfo.udtItemSRNoRef(PointSeries).MonthVal & "," & OpnItmInfo.udtItemSRNoRef(PointSeries).WarrantyMonth & ",1, " & OpnItmInfo.udtItemSRNoRef(PointSeries).AltUnit & " ," & OpnItmInfo.udtItemSRNoRef(PointSeries).SubUnit & ", " & OpnItmInfo.udtItemSRNoRef(PointSeries).MRP & ", " & OpnItmInfo.udtItemSRNoRef(PointSeries).SalePrice1 & ", " & OpnItmInfo.udtItemSRNoRef(PointSeries).SalePrice2 & " ," & OpnItmInfo.udtItemSRNoRef(PointSeries).SalePrice3 & ", '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc1, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc2, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc3, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc4, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc5, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc6, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc7, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc8, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc9, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc10, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc11, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc12, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc13, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc14, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc15, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc16, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc17, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc18, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc19, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemSRNoRef(PointSeries).Desc20, "'", "''") & "'," & OpnItmInfo.udtItemSRNoRef(PointSeries).MainAmount & "," & OpnItmInfo.udtItemSRNoRef(PointSeries).MainAfterDiscount & "," & OpnItmInfo.udtItemSRNoRef(PointSeries).MainRsCosting & "," & OpnItmInfo.udtItemSRNoRef(PointSeries).Supplier & ") ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

            PointSeries = PointSeries + 1
            udtLoadRS.MoveNext()
        Loop
        ' Only the read recordset is closed here; udtNRS stays as its last Open left it.
        udtLoadRS.Close()
    End Sub


    ''' <summary>
    ''' Reloads the opening-stock bin rows of one grid row of an item into OpnItmInfo.udtItemBinRef
    ''' in SrNo order, rewriting each row in MasterBinItem, and loads each bin's serial, batch,
    ''' parameter and MRP details. ItemCode defaults to 0 when omitted, and that 0 is then matched
    ''' as the mastercode.
    ''' </summary>
    Private Sub GetBinDetails(ByVal GridRowIndex As Integer, ByRef OpnItmInfo As udtMasterOpnItem, Optional ByRef ItemCode As Long = 0)
        Dim udtLoadRS As ADODB.Recordset
        Dim udtNRS As ADODB.Recordset
        Dim udtDelRS1 As ADODB.Recordset

        Dim SQLStr As String
        Dim PointSeries As Integer


        udtDelRS1 = New ADODB.Recordset
        udtNRS = New ADODB.Recordset
        udtNRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        If udtNRS.State = 1 Then udtNRS.Close()

        udtLoadRS = New ADODB.Recordset
        ' A client-side cursor holds the rows read, so deleting them below leaves them readable.
        udtLoadRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' A vchcode and vchtype of 0 restrict the rows to opening-stock entries for this item and
        ' grid row. The grid row index is zero-based but MCSrNo is one-based, so row 0 maps to
        ' MCSrNo 1.
        SQLStr = "SELECT *  FROM MasterBinItem  where mastercode = " & ItemCode & " and  MCSrNo = " & GridRowIndex + 1 & " and vchcode = 0 and vchtype = 0 order by SrNo "
        PointSeries = 0

        If udtNRS.State = 1 Then udtNRS.Close()
        udtLoadRS.Open(SQLStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' Only the rows just read are deleted, after the read, so the other items and vouchers
        ' keep their bin rows of this MCSrNo.
        udtNRS.Open("Delete from  MasterBinItem  where mastercode = " & ItemCode & " and  MCSrNo = " & GridRowIndex + 1 & " and vchcode = 0 and vchtype = 0", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

        ' With no matching bin rows, the array is not resized and none of the four detail loaders
        ' are called. An error inside the loop leaves the bin rows not yet processed deleted from
        ' the table, since no transaction is opened here.
        Do While Not udtLoadRS.EOF

            ' As with the serial rows, the array keeps one unfilled slot past the last bin entry,
            ' e.g. bounds 0 to 2 after two bins.
            ReDim Preserve OpnItmInfo.udtItemBinRef(PointSeries + 1)
            OpnItmInfo.udtItemBinRef(PointSeries).SrNo = udtLoadRS.Fields("SrNo").Value
            OpnItmInfo.udtItemBinRef(PointSeries).MCSrNo = udtLoadRS.Fields("MCSrNo").Value


            ' MasterCode1 is kept as MCCode and MasterCode2 as Bin. Bin is the bin code the detail
            ' loaders below use to select that bin's rows.
            OpnItmInfo.udtItemBinRef(PointSeries).MCCode = udtLoadRS.Fields("MasterCode1").Value
            OpnItmInfo.udtItemBinRef(PointSeries).Bin = udtLoadRS.Fields("MasterCode2").Value

            OpnItmInfo.udtItemBinRef(PointSeries).MainQty = udtLoadRS.Fields("v1").Value
            OpnItmInfo.udtItemBinRef(PointSeries).AltQty = udtLoadRS.Fields("v2").Value
            OpnItmInfo.udtItemBinRef(PointSeries).SubQty = udtLoadRS.Fields("v3").Value
            OpnItmInfo.udtItemBinRef(PointSeries).Amount = udtLoadRS.Fields("v4").Value
            OpnItmInfo.udtItemBinRef(PointSeries).Discount = udtLoadRS.Fields("v5").Value
            OpnItmInfo.udtItemBinRef(PointSeries).NetAmt = udtLoadRS.Fields("v6").Value

            If udtNRS.State = 1 Then udtNRS.Close()
            ' This insert copies fields straight from the recordset rather than from the in-memory
            ' record, and it ends with two 0 values for BranchCode and Rectype.
            udtNRS.Open("Insert into  MasterBinItem (VchCode, VchType, VchNo, Dated, MasterCode, MCSrNo, SrNo, MasterCode1, MasterCode2, V1, V2, V3, V4, V5, V6, BranchCode, Rectype) VALUES (0,0,''," & KP_DateQry(udtLoadRS.Fields("Dated").Value, 0) & "," & udtLoadRS.Fields("MasterCode").Value & "," & udtLoadRS.Fields("MCSrNo").Value & "," & udtLoadRS.Fields("SrNo").Value & "," & udtLoadRS.Fields("MasterCode1").Value & "," & udtLoadRS.Fields("MasterCode2").Value & "," & udtLoadRS.Fields("v1").Value & "," & udtLoadRS.Fields("v2").Value & "," & udtLoadRS.Fields("v3").Value & "," & udtLoadRS.Fields("v4").Value & "," & udtLoadRS.Fields("v5").Value & "," & udtLoadRS.Fields("v6").Value & ",0,0) ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            ' Each loader receives PointSeries, the bin's position in this list, as its grid row
            ' index, and the bin entry ByRef, so the serial and other details are stored inside
            ' udtItemBinRef(PointSeries). ItemCode is passed on as the item key. They run after
            ' the bin row is re-inserted and before the index advances.
            GetSerialNumberDetails(PointSeries, OpnItmInfo.udtItemBinRef(PointSeries), OpnItmInfo.udtItemBinRef(PointSeries).Bin, ItemCode)
            GetBatchNumberDetails(PointSeries, OpnItmInfo.udtItemBinRef(PointSeries), OpnItmInfo.udtItemBinRef(PointSeries).Bin, ItemCode)
            GetParameterInfo(PointSeries, OpnItmInfo.udtItemBinRef(PointSeries), OpnItmInfo.udtItemBinRef(PointSeries).Bin, ItemCode)
            GetMRPWiseDetails(PointSeries, OpnItmInfo.udtItemBinRef(PointSeries), OpnItmInfo.udtItemBinRef(PointSeries).Bin, ItemCode)
            PointSeries = PointSeries + 1
            udtLoadRS.MoveNext()
        Loop
        udtLoadRS.Close()
    End Sub
End Class
