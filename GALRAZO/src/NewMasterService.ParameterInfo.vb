' Reloads the opening-stock parameter rows of one item in one bin, using the shared connection
' KP_DBFY_Conn for every statement. Control runs in a fixed order: read the matching rows into a
' client-side recordset, delete them in one statement, then walk the cached rows. For each row it
' fills one array entry in the caller's structure and sends one INSERT built from that entry. The
' table therefore ends with the same rows, rebuilt from the values as they pass through the
' structure. Rs runs the delete and every insert, and MyRecordSet only reads.
Imports ADODB
Partial Public Class NewMasterService
    ''' <summary>
    ''' Copies BinCode's rows with vchcode 0 for item MasterCode into OpnItmInfo.udtItmParameterRef,
    ''' deletes those rows and inserts each copy back into ItemParameterDetails. MasterCode defaults
    ''' to 0 when omitted.
    ''' </summary>
    Private Sub GetParameterInfo(ByVal GridRowIndex As Integer, ByRef OpnItmInfo As udtMasterOpnItemMCBin, ByRef BinCode As Long, Optional ByRef MasterCode As Long = 0)

        Dim MyCount As Integer
        Dim Rs As ADODB.Recordset
        Dim MyRecordSet As ADODB.Recordset
        Dim SqlStr As String
        Dim InsStmt As String
        Rs = New ADODB.Recordset
        ' Rs runs only action statements here (the delete, then each insert), so it returns no
        ' rows to read.
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If Rs.State = 1 Then Rs.Close()

        MyRecordSet = New ADODB.Recordset
        ' A client-side cursor holds the rows read, so deleting them below leaves them readable.
        MyRecordSet.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' Numbers are concatenated straight into the text. For example, BinCode 5 and MasterCode
        ' 12 give "... vchcode = 0 and bincode = 5 and ItemCode = 12 order by Srno". Ordering by
        ' Srno makes array index 0 hold the lowest Srno, and the re-inserts follow that same
        ' order.
        SqlStr = "SELECT *  FROM ItemParameterDetails  where vchcode = " & 0 & " and  bincode = " & BinCode & " and ItemCode = " & MasterCode & "  order by Srno "
        ' MyCount is both the next array index and the number of rows copied so far.
        MyCount = 0

        If MyRecordSet.State = 1 Then MyRecordSet.Close()
        ' The read must finish before the delete on the next statement. After that, the loop below
        ' works only from the rows this recordset already holds.
        MyRecordSet.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' Only the rows just read are deleted, after the read, so each is put back once below and
        ' the bin's other items and vouchers keep theirs.
        Rs.Open("Delete from  ItemParameterDetails  where vchcode = " & 0 & " and  bincode = " & BinCode & " and ItemCode = " & MasterCode & "  ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)


        ' When no row matches, the loop never runs. The delete then removed nothing,
        ' udtItmParameterRef is left exactly as the caller passed it, and nothing is inserted.
        While Not MyRecordSet.EOF


            ' Preserve keeps the entries filled on earlier passes. The upper bound is one past the
            ' current index, so with three rows it ends at 3, and the slot at index 3 is never
            ' written by this loop.
            ReDim Preserve OpnItmInfo.udtItmParameterRef(MyCount + 1)


            ' Each field is copied from the column of the same name. The exceptions are
            ' SupplierName from Supplier, ManuFacDate from MfgDated and ExpiryDate from ExpDated.
            OpnItmInfo.udtItmParameterRef(MyCount).Vchcode = MyRecordSet.Fields("Vchcode").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Vchtype = MyRecordSet.Fields("Vchtype").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Vchtype = MyRecordSet.Fields("Vchtype").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Rectype = MyRecordSet.Fields("Rectype").Value
            OpnItmInfo.udtItmParameterRef(MyCount).VchNo = MyRecordSet.Fields("VchNo").Value
            ' Dates are held as day-month-year text, and they are passed back through KP_DateQry
            ' when the insert is built.
            OpnItmInfo.udtItmParameterRef(MyCount).VchDate = Format(MyRecordSet.Fields("VchDate").Value, "dd-MM-yyyy")
            OpnItmInfo.udtItmParameterRef(MyCount).Dated = Format(MyRecordSet.Fields("Dated").Value, "dd-MM-yyyy")
            OpnItmInfo.udtItmParameterRef(MyCount).ItemCode = MyRecordSet.Fields("ItemCode").Value
            OpnItmInfo.udtItmParameterRef(MyCount).MasterCode1 = MyRecordSet.Fields("MasterCode1").Value
            OpnItmInfo.udtItmParameterRef(MyCount).MasterCode2 = MyRecordSet.Fields("MasterCode2").Value
            OpnItmInfo.udtItmParameterRef(MyCount).BinCode = MyRecordSet.Fields("BinCode").Value
            OpnItmInfo.udtItmParameterRef(MyCount).ItemSrno = MyRecordSet.Fields("ItemSrno").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Srno = MyRecordSet.Fields("Srno").Value
            OpnItmInfo.udtItmParameterRef(MyCount).MainQty = MyRecordSet.Fields("MainQty").Value
            OpnItmInfo.udtItmParameterRef(MyCount).MainPrice = MyRecordSet.Fields("MainPrice").Value
            OpnItmInfo.udtItmParameterRef(MyCount).AltQty = MyRecordSet.Fields("AltQty").Value
            OpnItmInfo.udtItmParameterRef(MyCount).AltPrice = MyRecordSet.Fields("AltPrice").Value
            OpnItmInfo.udtItmParameterRef(MyCount).SubQty = MyRecordSet.Fields("SubQty").Value
            OpnItmInfo.udtItmParameterRef(MyCount).SubPrice = MyRecordSet.Fields("SubPrice").Value
            OpnItmInfo.udtItmParameterRef(MyCount).MRP = MyRecordSet.Fields("MRP").Value
            OpnItmInfo.udtItmParameterRef(MyCount).SalePrice1 = MyRecordSet.Fields("SalePrice1").Value
            OpnItmInfo.udtItmParameterRef(MyCount).SalePrice2 = MyRecordSet.Fields("SalePrice2").Value
            OpnItmInfo.udtItmParameterRef(MyCount).SalePrice3 = MyRecordSet.Fields("SalePrice3").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Narration = MyRecordSet.Fields("Narration").Value
            OpnItmInfo.udtItmParameterRef(MyCount).LotNo = MyRecordSet.Fields("LotNo").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Para1 = MyRecordSet.Fields("Para1").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Para2 = MyRecordSet.Fields("Para2").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Para3 = MyRecordSet.Fields("Para3").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Para4 = MyRecordSet.Fields("Para4").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Para5 = MyRecordSet.Fields("Para5").Value
            OpnItmInfo.udtItmParameterRef(MyCount).ListPrice = MyRecordSet.Fields("ListPrice").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Discount = MyRecordSet.Fields("Discount").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Markup = MyRecordSet.Fields("Markup").Value
            OpnItmInfo.udtItmParameterRef(MyCount).Amount = MyRecordSet.Fields("Amount").Value
            OpnItmInfo.udtItmParameterRef(MyCount).BCN = MyRecordSet.Fields("BCN").Value
            OpnItmInfo.udtItmParameterRef(MyCount).AutoBCN = MyRecordSet.Fields("AutoBCN").Value

            OpnItmInfo.udtItmParameterRef(MyCount).LotNo = MyRecordSet.Fields("LotNo").Value
            OpnItmInfo.udtItmParameterRef(MyCount).SupplierName = MyRecordSet.Fields("Supplier").Value
            ' The manufacture and expiry dates get the same dd-MM-yyyy text form as VchDate and
            ' Dated.
            OpnItmInfo.udtItmParameterRef(MyCount).ManuFacDate = Format(MyRecordSet.Fields("MfgDated").Value, "dd-MM-yyyy")
            OpnItmInfo.udtItmParameterRef(MyCount).ExpiryDate = Format(MyRecordSet.Fields("ExpDated").Value, "dd-MM-yyyy")
            OpnItmInfo.udtItmParameterRef(MyCount).BatchNo = MyRecordSet.Fields("BatchNo").Value

            ' The column list is positional and must line up with the values appended in the next
            ' statement. ExpDated comes before MfgDated here, matching ExpiryDate before
            ' ManuFacDate below. Adding a column means changing both statements in the same place.
            SqlStr = " INSERT INTO ItemParameterDetails ([vchcode],[VchType],[Rectype],[VchNo],[VchDate],[Dated],[ItemCode] , [MasterCode1], [MasterCode2] ,[bincode] ,[ItemSrno]  ,[Srno] ,MainQty,MainPrice, AltQty,AltPrice  ,SubQty,SubPrice, MRP, SalePrice1, SalePrice2 ,SalePrice3 , Narration, Para1, Para2 , Para3, Para4, Para5, ListPrice, Discount, Markup, Amount , BCN, AutoBCN , LotNo, Supplier,ExpDated,MfgDated,BatchNo) VALUES  ("
            ' Text values are wrapped in single quotes, with any quote inside doubled, so a VchNo
            ' of O'B becomes 'O''B'. Numeric fields and SupplierName go in without quotes, and the
            ' four dates go in as whatever KP_DateQry returns for the dd-MM-yyyy text. Every value
            ' is read back from the array entry just filled, not from the recordset.
            InsStmt = SqlStr & " " & OpnItmInfo.udtItmParameterRef(MyCount).Vchcode & " ," & OpnItmInfo.udtItmParameterRef(MyCount).Vchtype & "," & OpnItmInfo.udtItmParameterRef(MyCount).Rectype & ",'" & Replace(OpnItmInfo.udtItmParameterRef(MyCount).VchNo, "'", "''") & "'," & KP_DateQry(OpnItmInfo.udtItmParameterRef(MyCount).VchDate, 0) & "," & KP_DateQry(OpnItmInfo.udtItmParameterRef(MyCount).Dated, 0) & "," & OpnItmInfo.udtItmParameterRef(MyCount).ItemCode & " , " & OpnItmInfo.udtItmParameterRef(MyCount).MasterCode1 & " ," & OpnItmInfo.udtItmParameterRef(MyCount).MasterCode2 & " ," & OpnItmInfo.udtItmParameterRef(MyCount).BinCode & " ," & OpnItmInfo.udtItmParameterRef(MyCount).ItemSrno & " ," & OpnItmInfo.udtItmParameterRef(MyCount).Srno & " , " & OpnItmInfo.udtItmParameterRef(MyCount).MainQty & " ," & OpnItmInfo.udtItmParameterRef(MyCount).MainPrice & ", " & OpnItmInfo.udtItmParameterRef(MyCount).AltQty & " , " & OpnItmInfo.udtItmParameterRef(MyCount).AltPrice & " , " & OpnItmInfo.udtItmParameterRef(MyCount).SubQty & " , " & OpnItmInfo.udtItmParameterRef(MyCount).SubPrice & ", " & OpnItmInfo.udtItmParameterRef(MyCount).MRP & ", " & OpnItmInfo.udtItmParameterRef(MyCount).SalePrice1 & ", " & OpnItmInfo.udtItmParameterRef(MyCount).SalePrice2 & " ," & OpnItmInfo.udtItmParameterRef(MyCount).SalePrice3 & " , '" & Replace(OpnItmInfo.udtItmParameterRef(MyCount).Narration, "'", "''") & "', " & "'" & Replace(OpnItmInfo.udtItmParameterRef(MyCount).Para1, "'", "''") & "'" & ", " & "'" & Replace(OpnItmInfo.udtItmParameterRef(MyCount).Para2, "'", "''") & "'" & " , " & "'" & Replace(OpnItmInfo.udtItmParameterRef(MyCount).Para3, "'", "''") & "'" & ", " & "'" & Replace(OpnItmInfo.udtItmParameterRef(MyCount).Para4, "'", "''") & "'" & ", " & "'" & Replace(OpnItmInfo.udtItmParameterRef(MyCount).Para5, "'", "''") & "'" & ", " & OpnItmInfo.udtItmParameterRef(MyCount).ListPrice & ", " & OpnItmInfo.udtItmParameterRef(MyCount).Discount & ", " & OpnItmInfo.udtItmParameterRef(MyCount).Markup & ", " & OpnItmInfo.udtItmParameterRef(MyCount).Amount & " , '" & Replace(OpnItmInfo.udtItmParameterRef(MyCount).BCN, "'", "''") & "', " & OpnItmInfo.udtItmParameterRef(MyCount).AutoBCN & " , '" & Replace(OpnItmInfo.udtItmParameterRef(MyCount).LotNo, "'", "''") & "', " & OpnItmInfo.udtItmParameterRef(MyCount).SupplierName & " ," & KP_DateQry(OpnItmInfo.udtItmParameterRef(MyCount).ExpiryDate, 0) & "," & KP_DateQry(OpnItmInfo.udtItmParameterRef(MyCount).ManuFacDate, 0) & " ,'" & Replace(OpnItmInfo.udtItmParameterRef(MyCount).BatchNo, "'", "''") & "'"
            InsStmt = InsStmt & " )"
            ' The insert reuses Rs, so Rs is closed first if the delete or the previous insert
            ' left it open (state 1).
            If Rs.State = 1 Then Rs.Close()
            ' Each row is inserted on its own statement as soon as its entry is filled. If an
            ' insert fails partway, the rows before it are back in the table, and the rows after
            ' it stay deleted.
            Rs.Open(InsStmt, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            ' The count must advance before MoveNext, so the next row fills a new slot instead of
            ' overwriting this one.
            MyCount = MyCount + 1

            MyRecordSet.MoveNext()
        End While

        ' Only the reading recordset is closed here. Rs is left in whatever state the last insert
        ' left it.
        MyRecordSet.Close()

    End Sub


End Class
