' Rewrites one bin's BatchDetails rows for one item. It reads them into memory, deletes them from
' the table, then inserts each one again from a copy held in OpnItmInfo. The read and the delete
' share the KP_DBFY_Conn connection, and the read has to be fully fetched before the delete runs.
' rsBin is reused for the delete and for every insert, and it is closed before each reuse.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Partial Public Class NewMasterService

    ''' <summary>
    ''' Reads the rows for BinCode and MasterCode in Srno order, then deletes those rows. It copies
    ''' each row read into OpnItmInfo.udtItemBatchRef and inserts it back into BatchDetails.
    ''' </summary>
    Private Sub GetBatchNumberDetails(ByVal GridRowIndex As Integer, _
                                  ByRef OpnItmInfo As udtMasterOpnItemMCBin, _
                                  ByRef BinCode As Long, Optional ByRef MasterCode As Long = 0)

        ' cnt does two jobs: it is the array index being filled and the number of rows copied so
        ' far. It starts at 0, so the first row lands in element 0.
        Dim cnt As Integer = 0
        Dim rsTemp As New ADODB.Recordset
        Dim rsBin As New ADODB.Recordset
        rsBin.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Dim stStmt As String
        rsTemp = New ADODB.Recordset
        ' The client-side cursor lets the loop keep reading after the delete. ADO fetches the
        ' whole result into the local cursor when Open returns, so rows later removed from the
        ' table are still present in rsTemp.
        rsTemp.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' BinCode and MasterCode go straight into the SQL as numbers. MasterCode defaults to 0, so
        ' a caller that omits it matches only rows whose MasterCode2 is 0. Sorting by Srno fixes
        ' the order of both the array and the reinserts: table rows with Srno 3, 1, 2 become array
        ' elements 0, 1, 2 holding Srno 1, 2, 3.
        stStmt = "SELECT *  FROM BatchDetails  where bincode = " & BinCode & " and MasterCode2 = " & MasterCode & "  order by Srno "
        cnt = 0
        If rsBin.State = 1 Then rsBin.Close()
        ' This read must run before the delete in the next statement. Swapping them would leave
        ' rsTemp empty, and the rows would be lost from both the array and the table.
        rsTemp.Open(stStmt, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        If rsBin.State = 1 Then rsBin.Close()
        ' The delete takes the read's filter, so the bin's rows of other items stay.
        rsBin.Open("Delete from  BatchDetails  where bincode = " & BinCode & " and MasterCode2 = " & MasterCode & "  ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' If no row matches, the loop body never runs: the array keeps whatever it held on entry
        ' and nothing is inserted. No transaction in this method groups the steps, so an error
        ' partway through leaves any deleted rows not yet reached without their reinsert.
        Do Until rsTemp.EOF
            ' ReDim Preserve grows the array and keeps the earlier rows. The upper bound is cnt +
            ' 1, so with three rows the last pass (cnt = 2) sets the bound to 3. That gives four
            ' slots, and index 3 keeps its default values.
            ReDim Preserve OpnItmInfo.udtItemBatchRef(cnt + 1)
            OpnItmInfo.udtItemBatchRef(cnt).Vchcode = rsTemp.Fields("Vchcode").Value
            OpnItmInfo.udtItemBatchRef(cnt).Vchtype = rsTemp.Fields("Vchtype").Value
            OpnItmInfo.udtItemBatchRef(cnt).Vchtype = rsTemp.Fields("Vchtype").Value
            OpnItmInfo.udtItemBatchRef(cnt).Method = rsTemp.Fields("Method").Value
            OpnItmInfo.udtItemBatchRef(cnt).VchNo = rsTemp.Fields("VchNo").Value
            ' All three dates are stored as dd-MM-yyyy text. KP_DateQry receives that text, not
            ' the original field value, when the insert is built.
            OpnItmInfo.udtItemBatchRef(cnt).Dated = Format(rsTemp.Fields("Dated").Value, "dd-MM-yyyy")
            OpnItmInfo.udtItemBatchRef(cnt).ExpDated = Format(rsTemp.Fields("ExpDated").Value, "dd-MM-yyyy")
            OpnItmInfo.udtItemBatchRef(cnt).MfgDated = Format(rsTemp.Fields("MfgDated").Value, "dd-MM-yyyy")
            OpnItmInfo.udtItemBatchRef(cnt).BatchNo = rsTemp.Fields("BatchNo").Value
            OpnItmInfo.udtItemBatchRef(cnt).MasterCode1 = rsTemp.Fields("MasterCode1").Value
            OpnItmInfo.udtItemBatchRef(cnt).MasterCode2 = rsTemp.Fields("MasterCode2").Value
            OpnItmInfo.udtItemBatchRef(cnt).BinCode = rsTemp.Fields("bincode").Value
            OpnItmInfo.udtItemBatchRef(cnt).ItemSrno = rsTemp.Fields("ItemSrno").Value
            OpnItmInfo.udtItemBatchRef(cnt).Srno = rsTemp.Fields("Srno").Value
            OpnItmInfo.udtItemBatchRef(cnt).MainQty = rsTemp.Fields("MainQty").Value
            OpnItmInfo.udtItemBatchRef(cnt).MainPrice = rsTemp.Fields("MainPrice").Value
            OpnItmInfo.udtItemBatchRef(cnt).AltQty = rsTemp.Fields("AltQty").Value
            OpnItmInfo.udtItemBatchRef(cnt).AltPrice = rsTemp.Fields("AltPrice").Value
            OpnItmInfo.udtItemBatchRef(cnt).SubQty = rsTemp.Fields("SubQty").Value
            OpnItmInfo.udtItemBatchRef(cnt).SubPrice = rsTemp.Fields("SubPrice").Value
            OpnItmInfo.udtItemBatchRef(cnt).MRP = rsTemp.Fields("MRP").Value
            OpnItmInfo.udtItemBatchRef(cnt).SalePrice1 = rsTemp.Fields("SalePrice1").Value
            OpnItmInfo.udtItemBatchRef(cnt).SalePrice2 = rsTemp.Fields("SalePrice2").Value
            OpnItmInfo.udtItemBatchRef(cnt).SalePrice3 = rsTemp.Fields("SalePrice3").Value
            OpnItmInfo.udtItemBatchRef(cnt).Narration = rsTemp.Fields("Narration").Value
            OpnItmInfo.udtItemBatchRef(cnt).DrugLic1 = rsTemp.Fields("DrugLic1").Value
            OpnItmInfo.udtItemBatchRef(cnt).DrugLic2 = rsTemp.Fields("DrugLic2").Value
            OpnItmInfo.udtItemBatchRef(cnt).ManufactureName = rsTemp.Fields("ManufactureName").Value
            OpnItmInfo.udtItemBatchRef(cnt).SupplierName = rsTemp.Fields("SupplierName").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc1 = rsTemp.Fields("Desc1").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc2 = rsTemp.Fields("Desc2").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc3 = rsTemp.Fields("Desc3").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc4 = rsTemp.Fields("Desc4").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc5 = rsTemp.Fields("Desc5").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc6 = rsTemp.Fields("Desc6").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc7 = rsTemp.Fields("Desc7").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc8 = rsTemp.Fields("Desc8").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc9 = rsTemp.Fields("Desc9").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc10 = rsTemp.Fields("Desc10").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc11 = rsTemp.Fields("Desc11").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc12 = rsTemp.Fields("Desc12").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc13 = rsTemp.Fields("Desc13").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc14 = rsTemp.Fields("Desc14").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc15 = rsTemp.Fields("Desc15").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc16 = rsTemp.Fields("Desc16").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc17 = rsTemp.Fields("Desc17").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc18 = rsTemp.Fields("Desc18").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc19 = rsTemp.Fields("Desc19").Value
            OpnItmInfo.udtItemBatchRef(cnt).Desc20 = rsTemp.Fields("Desc20").Value
            OpnItmInfo.udtItemBatchRef(cnt).V1 = rsTemp.Fields("v1").Value
            OpnItmInfo.udtItemBatchRef(cnt).V2 = rsTemp.Fields("v2").Value
            OpnItmInfo.udtItemBatchRef(cnt).V3 = rsTemp.Fields("v3").Value

            Dim st As String
            'save qty into batchdetails
            st = "INSERT INTO BatchDetails (Vchcode , Vchtype , Method ,VchNo , Dated , ExpDated , MfgDated , BatchNo,MasterCode1 ,MasterCode2, bincode ,ItemSrno ,Srno, MainQty ,MainPrice ,AltQty,AltPrice,SubQty ,SubPrice ,MRP, SalePrice1, SalePrice2, SalePrice3, Narration,DrugLic1,DrugLic2,ManufactureName,SupplierName,Desc1,Desc2,Desc3,Desc4,Desc5,Desc6,Desc7,Desc8,Desc9,Desc10,Desc11,Desc12,Desc13,Desc14,Desc15,Desc16,Desc17,Desc18,Desc19,Desc20,v1,v2,v3  ) VALUES  ("
            ' Each value is written into the SQL as a literal. Text columns (Method, VchNo,
            ' BatchNo, Narration, DrugLic1, DrugLic2, Desc1 to Desc20) are quoted, with every '
            ' doubled, so O'Brien becomes 'O''Brien'. Numeric columns, plus ManufactureName and
            ' SupplierName, are written bare, so their values must already be valid SQL literals.
            ' The VALUES order must match the column list above.
            st = st & " " & OpnItmInfo.udtItemBatchRef(cnt).Vchcode & "," & OpnItmInfo.udtItemBatchRef(cnt).Vchtype & " ," & _
            "'" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Method, "'", "''") & "','" & Replace(OpnItmInfo.udtItemBatchRef(cnt).VchNo, "'", "''") & "'," & _
            MasterStuctures.KP_DateQry(OpnItmInfo.udtItemBatchRef(cnt).Dated, 0) & "," & _
            MasterStuctures.KP_DateQry(OpnItmInfo.udtItemBatchRef(cnt).ExpDated, 0) & ", " & _
            MasterStuctures.KP_DateQry(OpnItmInfo.udtItemBatchRef(cnt).MfgDated, 0) & " ," & _
            "'" & Replace(OpnItmInfo.udtItemBatchRef(cnt).BatchNo, "'", "''") & "', " & OpnItmInfo.udtItemBatchRef(cnt).MasterCode1 & ", " & OpnItmInfo.udtItemBatchRef(cnt).MasterCode2 & " , " & OpnItmInfo.udtItemBatchRef(cnt).BinCode & ", " & OpnItmInfo.udtItemBatchRef(cnt).ItemSrno & ", " & OpnItmInfo.udtItemBatchRef(cnt).Srno & ", " & _
            OpnItmInfo.udtItemBatchRef(cnt).MainQty & ", " & OpnItmInfo.udtItemBatchRef(cnt).MainPrice & ", " & OpnItmInfo.udtItemBatchRef(cnt).AltQty & ", " & OpnItmInfo.udtItemBatchRef(cnt).AltPrice & ", " & OpnItmInfo.udtItemBatchRef(cnt).SubQty & ", " & OpnItmInfo.udtItemBatchRef(cnt).SubPrice & ", " & OpnItmInfo.udtItemBatchRef(cnt).MRP & ", " & OpnItmInfo.udtItemBatchRef(cnt).SalePrice1 & ", " & OpnItmInfo.udtItemBatchRef(cnt).SalePrice2 & " , " & OpnItmInfo.udtItemBatchRef(cnt).SalePrice3 & _
            ", '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Narration, "'", "''") & "' , '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).DrugLic1, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).DrugLic2, "'", "''") & "', " & OpnItmInfo.udtItemBatchRef(cnt).ManufactureName & ", " & _
            OpnItmInfo.udtItemBatchRef(cnt).SupplierName & " , '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc1, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc2, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc3, "'", "''") & "', '" & _
            Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc4, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc5, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc6, "'", "''") & "', '" & _
            Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc7, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc8, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc9, "'", "''") & "', '" & _
            Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc10, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc11, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc12, "'", "''") & "', '" & _
            Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc13, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc14, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc15, "'", "''") & "', '" & _
            Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc16, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc17, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc18, "'", "''") & "', '" & _
            Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc19, "'", "''") & "', '" & Replace(OpnItmInfo.udtItemBatchRef(cnt).Desc20, "'", "''") & "', " & OpnItmInfo.udtItemBatchRef(cnt).V1 & ", " & _
            OpnItmInfo.udtItemBatchRef(cnt).V2 & ", " & OpnItmInfo.udtItemBatchRef(cnt).V3 & " "
            ' Closes the VALUES list. One pass of the loop produces exactly one INSERT statement,
            ' holding one table row.
            st = st & " )"
            If rsBin.State = 1 Then rsBin.Close()
            ' An INSERT run through Recordset.Open returns no rows. The State check above covers
            ' any earlier Open that left rsBin open, because opening a Recordset that is already
            ' open raises an error.
            rsBin.Open(st, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            ' cnt advances only after the insert, so each insert reads the element that was just
            ' filled.
            cnt = cnt + 1
            rsTemp.MoveNext()
        Loop
        ' Only rsTemp is closed here; rsBin stays in whatever state the last delete or insert left
        ' it. After the loop, OpnItmInfo.udtItemBatchRef holds the rows, in Srno order, in
        ' elements 0 to cnt - 1.
        rsTemp.Close()

    End Sub

End Class
