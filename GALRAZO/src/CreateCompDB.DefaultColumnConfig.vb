Partial Public Class CreateCompDB


    ''' <summary>
    ''' Writes the default layout for nine grids: Parameter, Batch and SerialNo, each in an Opn, In
    ''' and Out form. Every Type gets a grid width row at SrNo -1 and a header height row at SrNo
    ''' -2. It then gets one row per column, with SrNo counting up from 0 without gaps. That is 18
    ''' grid rows plus 73 Parameter, 109 Batch and 97 SerialNo column rows, 297 inserts in all.
    ''' Nothing here looks for rows already in ColumnConfig, so a second call writes every row again
    ''' unless the table itself refuses them. The inserts are not inside a transaction in this
    ''' method and no result is checked. Whether later rows still go in after one fails depends on
    ''' what Save_Sql_Access_Table does on failure.
    ''' </summary>
    Sub InsertDefaultColumnConfig()

        ' strSql is overwritten by each assignment and sent by the call right after it. An
        ' assignment and its call must stay together when rows are moved or added. The values are
        ' plain string literals, so a TagName or Type holding a single quote would need it doubled
        ' to stay inside the literal. The square brackets quote the column names so that Type is
        ' read as a column name, not as a keyword.
        Dim strSql As String
        ' The width and height TagNames are shared across Types. Grid_Width_Opn is written for
        ' Parameter_Opn, Batch_Opn and SerialNo_Opn alike. A lookup by TagName alone finds three
        ' rows, so Type has to be part of every lookup of these settings.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',1035,'Grid_Width_Opn',-1)"
        ' Every call in this method passes 1 as the second argument; new rows follow the same
        ' pattern.
        Save_Sql_Access_Table(strSql, 1)

        ' Parameter_In gets the same 1035 width as Parameter_Opn. In this row and in every -1 and
        ' -2 row, the TagName ends in the same Opn, In or Out suffix as the Type. The tag alone
        ' therefore tells which form a row is for, but not which grid kind it belongs to.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',1035,'Grid_Width_In',-1)"
        Save_Sql_Access_Table(strSql, 1)

        ' This row completes the three Parameter width rows. The nine width rows written here
        ' differ from one another only in Type and in the TagName suffix. Width is 1035 and SrNo
        ' is -1 in all of them.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',1035,'Grid_Width_Out',-1)"
        Save_Sql_Access_Table(strSql, 1)

        ' The Batch width rows repeat the value 1035 and the same three width tag names as the
        ' Parameter rows; only Type tells them apart.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',1035,'Grid_Width_Opn',-1)"
        ' After this insert, Parameter_Opn and Batch_Opn both hold a Grid_Width_Opn row. A search
        ' on TagName 'Grid_Width_Opn' with SrNo -1 matches two rows now and three once the
        ' SerialNo block below has run, one row per grid kind.
        Save_Sql_Access_Table(strSql, 1)

        ' Batch_In width, 1035 at SrNo -1. Each width row is written by its own statement and
        ' holds its own value. One grid's default width can therefore be changed by editing the
        ' Width in that Type's row alone, without touching the other eight.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',1035,'Grid_Width_In',-1)"
        Save_Sql_Access_Table(strSql, 1)

        ' Batch_Out finishes the Batch width rows. With the three Parameter rows above, six of the
        ' nine -1 rows have been sent by this point.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',1035,'Grid_Width_Out',-1)"
        Save_Sql_Access_Table(strSql, 1)

        ' The SerialNo width rows complete the nine -1 rows, one per Type, all with 1035.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',1035,'Grid_Width_Opn',-1)"
        ' SerialNo_Opn width. The nine width inserts go in the order Parameter, Batch, SerialNo,
        ' and within each kind Opn, In, Out. The header rows and the column blocks further down
        ' follow the same order of Types.
        Save_Sql_Access_Table(strSql, 1)

        ' SerialNo_In width, 1035 at SrNo -1 like the other eight. No value is carried from one
        ' statement to the next, so each insert stands on its own.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',1035,'Grid_Width_In',-1)"
        Save_Sql_Access_Table(strSql, 1)

        ' Last of the nine width rows. Every Type now has its -1 row. The header height block
        ' below gives each Type its -2 row in the same order.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',1035,'Grid_Width_Out',-1)"
        Save_Sql_Access_Table(strSql, 1)

        'Header Height
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',23,'Grid_Header_Height_Opn',-2)"
        ' Rows with SrNo -2 keep the header height, 23, in the Width column, and the rows with
        ' SrNo -1 above keep the grid width, 1035, there too. Anything that adds up or applies
        ' Width per column for a Type has to leave out SrNo below 0. Otherwise 1035 and 23 get
        ' counted as two extra columns. Each of the nine Types gets exactly one -1 row and one -2
        ' row.
        Save_Sql_Access_Table(strSql, 1)

        ' Parameter_In header height, 23 at SrNo -2. As with the width rows, the TagName carries
        ' only the _In suffix. Type is needed to tell this row apart from the Batch_In and
        ' SerialNo_In rows that use the same tag.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',23,'Grid_Header_Height_In',-2)"
        Save_Sql_Access_Table(strSql, 1)

        ' Parameter_Out header height. The -2 tags are Grid_Header_Height_ plus the same Opn, In
        ' or Out suffix used by the -1 tags. Within one Type, the width row and the height row
        ' differ by SrNo and by the tag prefix.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',23,'Grid_Header_Height_Out',-2)"
        Save_Sql_Access_Table(strSql, 1)

        ' The Batch header rows reuse the Grid_Header_Height tag names of the Parameter rows with
        ' the same height 23. Changing one grid's default header height means changing the row for
        ' that Type only.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',23,'Grid_Header_Height_Opn',-2)"
        ' Batch_Opn header height. Its TagName matches the Parameter_Opn height row sent three
        ' inserts earlier, so only Type separates the two.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',23,'Grid_Header_Height_In',-2)"
        ' Batch_In header height, 23 at SrNo -2.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',23,'Grid_Header_Height_Out',-2)"
        ' Batch_Out header height. After this call, both the Parameter and Batch Types have one -1
        ' row and one -2 row each.
        Save_Sql_Access_Table(strSql, 1)

        ' SerialNo_Opn header height. The three SerialNo height rows repeat the value 23 and the
        ' same three tags used twice already.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',23,'Grid_Header_Height_Opn',-2)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',23,'Grid_Header_Height_In',-2)"
        Save_Sql_Access_Table(strSql, 1)

        ' Last of the 18 grid rows. Every row after this has SrNo 0 or higher and a TagName
        ' beginning with GrdTag_, while the grid rows begin with Grid_. Either the sign of SrNo or
        ' the tag prefix separates a Type's column rows from its grid rows.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',23,'Grid_Header_Height_Out',-2)"
        Save_Sql_Access_Table(strSql, 1)

        'QTY and Piece tags
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',150,'GrdTag_P_Opn_BCN_Manual',0)"
        ' Parameter_Opn columns run from SrNo 0 to 21, 22 columns. Parameter_In and Parameter_Out
        ' have a Date column at 9, but this grid does not. MainQty therefore sits at 9 here and at
        ' 10 in the other two, so the same suffix does not mean the same SrNo across Types.
        ' Default widths add up to 9 x 150 + 11 x 100 + 150 + 100 = 2700, more than the 1035 grid
        ' width. Nothing here ties the two numbers together.
        Save_Sql_Access_Table(strSql, 1)

        ' Batch at 1 follows BCN_Manual at 0 in all three Parameter grids. Each Parameter column
        ' tag starts with GrdTag_P_ and then the Type suffix. From here on no TagName is written
        ' twice in this method, so unlike the -1 and -2 rows, a column row can be found by TagName
        ' alone.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',150,'GrdTag_P_Opn_Batch',1)"
        Save_Sql_Access_Table(strSql, 1)

        ' ManufDate and ExpDate take 2 and 3 in every Parameter grid, each 150 wide. Up to Param5
        ' at 8, the three Parameter Types give the same SrNo and width to the same suffix.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',150,'GrdTag_P_Opn_ManufDate',2)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',150,'GrdTag_P_Opn_ExpDate',3)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',150,'GrdTag_P_Opn_Param1',4)"
        ' Param1 to Param5 take SrNo 4 to 8 in all three Parameter grids, each at width 150.
        Save_Sql_Access_Table(strSql, 1)

        ' Param2 at 5. Adding a column anywhere in a Parameter Type means raising the SrNo of
        ' every later row of that Type by one, so the sequence from 0 still has no gap or repeat.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',150,'GrdTag_P_Opn_Param2',5)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',150,'GrdTag_P_Opn_Param3',6)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',150,'GrdTag_P_Opn_Param4',7)"
        Save_Sql_Access_Table(strSql, 1)
        ' Param5 at 8 is the last SrNo on which all three Parameter grids agree. The next column
        ' differs between them: MainQty here, Date in Parameter_In and Parameter_Out.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',150,'GrdTag_P_Opn_Param5',8)"
        Save_Sql_Access_Table(strSql, 1)

        ' From MainQty on, Parameter_Opn columns default to 100 wide. Only BCN goes back to 150.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',100,'GrdTag_P_Opn_MainQty',9)"
        ' MainQty at 9 is the first 100-wide Parameter_Opn column. A column placed here would push
        ' MainQty through TrackingNo from 9..21 up to 10..22.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',100,'GrdTag_P_Opn_AltQty',10)"
        ' AltQty and SubQty follow MainQty at 10 and 11. MainQty, AltQty and SubQty are written as
        ' three consecutive SrNos in all nine grids, though where the trio starts varies from 2 to
        ' 10.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',100,'GrdTag_P_Opn_SubQty',11)"
        Save_Sql_Access_Table(strSql, 1)
        ' MRP and SalePrice1 to SalePrice3 take 12 to 15 in Parameter_Opn. In Parameter_In the
        ' same four sit one place higher at 13 to 16.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',100,'GrdTag_P_Opn_MRP',12)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',100,'GrdTag_P_Opn_SalePrice1',13)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',100,'GrdTag_P_Opn_SalePrice2',14)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',100,'GrdTag_P_Opn_SalePrice3',15)"
        ' SalePrice3 at 15. Wherever a grid has the three sale prices, they come directly after
        ' MRP. Grids without them go from MRP straight to the next group.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',100,'GrdTag_P_Opn_Amount',16)"
        ' Amount at 16 follows SalePrice3 directly, because this grid has no ListPrice, Discount,
        ' Markup or Price. In Parameter_In the same suffix sits at 21, five places higher, which
        ' is the Date column plus those four.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',100,'GrdTag_P_Opn_Supplier',17)"
        ' Supplier at 17, then Narration and LOTNo at 18 and 19. These three keep this order in
        ' all three Parameter grids and are 100 wide in each.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',100,'GrdTag_P_Opn_Narration',18)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',100,'GrdTag_P_Opn_LOTNo',19)"
        Save_Sql_Access_Table(strSql, 1)
        ' BCN here and BCN_Manual at 0 are separate tag names with separate rows. Both are written
        ' for each Parameter grid: BCN_Manual first, and BCN at 20, 25 and 22 in Opn, In and Out.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',150,'GrdTag_P_Opn_BCN',20)"
        ' With BCN at 20, ten of the 22 Parameter_Opn columns are 150 wide (0 to 8 and this one)
        ' and twelve are 100 wide.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Opn',100,'GrdTag_P_Opn_TrackingNo',21)"
        ' TrackingNo at 21 closes Parameter_Opn. It is the last column of each Parameter grid, at
        ' 21, 26 and 23, always right after BCN.
        Save_Sql_Access_Table(strSql, 1)


        ' Parameter_In runs from 0 to 26, 27 columns, the most of the three Parameter grids. It
        ' has ten columns at 150 (0 to 9) and fifteen at 100 (10 to 24). BCN adds 150 and
        ' TrackingNo 100, 3250 in all.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',150,'GrdTag_P_In_BCN_Manual',0)"
        ' BCN_Manual opens Parameter_In at 0. The Type string Parameter_In and the tag prefix
        ' GrdTag_P_In_ are typed separately in every statement, so the two have to be kept in step
        ' by hand when a row is copied.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',150,'GrdTag_P_In_Batch',1)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',150,'GrdTag_P_In_ManufDate',2)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',150,'GrdTag_P_In_ExpDate',3)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',150,'GrdTag_P_In_Param1',4)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',150,'GrdTag_P_In_Param2',5)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',150,'GrdTag_P_In_Param3',6)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',150,'GrdTag_P_In_Param4',7)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',150,'GrdTag_P_In_Param5',8)"
        Save_Sql_Access_Table(strSql, 1)

        ' Date goes between Param5 and MainQty at width 150. Compared with Parameter_Opn, every
        ' later column moves one place up.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',150,'GrdTag_P_In_Date',9)"
        Save_Sql_Access_Table(strSql, 1)
        ' MainQty sits at 10 in both Parameter_In and Parameter_Out. The In and Out grids agree on
        ' every SrNo from 0 to 13, up to and including MRP. They part only after that, where In
        ' has the sale prices.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_MainQty',10)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_AltQty',11)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_SubQty',12)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_MRP',13)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_SalePrice1',14)"
        ' SalePrice1 to SalePrice3 at 14 to 16 are the three columns that Parameter_Out lacks.
        ' They account for the whole three-place shift between the two grids from ListPrice
        ' onward.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_SalePrice2',15)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_SalePrice3',16)"
        Save_Sql_Access_Table(strSql, 1)
        ' ListPrice, Discount, Markup and Price appear in the In and Out Parameter grids only;
        ' Parameter_Opn has none of them.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_ListPrice',17)"
        ' ListPrice, Discount, Markup and Price keep this order in every In and Out grid of all
        ' three kinds. None of the three Opn grids has any of them.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_Discount',18)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_Markup',19)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_Price',20)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_Amount',21)"
        ' Amount at 21 comes right after Price. In each Parameter grid, Amount directly follows
        ' the last price column: SalePrice3 in Opn, Price in In and Out.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_Supplier',22)"
        ' Supplier at 22, then Narration and LOTNo. This is the same order as in Parameter_Opn,
        ' five places later.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_Narration',23)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_LOTNo',24)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',150,'GrdTag_P_In_BCN',25)"
        ' BCN at 25 is 150 wide. After the ten leading 150-wide columns, it is the only other
        ' Parameter_In column at that width.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_In',100,'GrdTag_P_In_TrackingNo',26)"
        ' TrackingNo at 26 is the highest SrNo of any Parameter grid. The next insert starts
        ' Parameter_Out at 0 again.
        Save_Sql_Access_Table(strSql, 1)

        ' Parameter_Out runs from 0 to 23, 24 columns. It keeps Date at 9 but has no SalePrice1 to
        ' SalePrice3. ListPrice is therefore 14 here against 17 in Parameter_In, and Amount 18
        ' against 21. Default widths add up to 10 x 150 + 12 x 100 + 150 + 100 = 2950.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',150,'GrdTag_P_Out_BCN_Manual',0)"
        ' Parameter_Out repeats the first ten columns of Parameter_In, BCN_Manual at 0 through
        ' Date at 9, with the same tags apart from the suffix and the same 150 width.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',150,'GrdTag_P_Out_Batch',1)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',150,'GrdTag_P_Out_ManufDate',2)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',150,'GrdTag_P_Out_ExpDate',3)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',150,'GrdTag_P_Out_Param1',4)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',150,'GrdTag_P_Out_Param2',5)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',150,'GrdTag_P_Out_Param3',6)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',150,'GrdTag_P_Out_Param4',7)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',150,'GrdTag_P_Out_Param5',8)"
        Save_Sql_Access_Table(strSql, 1)

        ' Date at 9 is the last of the ten 150-wide leading columns. Parameter_In and
        ' Parameter_Out use the same slot for it.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',150,'GrdTag_P_Out_Date',9)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_MainQty',10)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_AltQty',11)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_SubQty',12)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_MRP',13)"
        Save_Sql_Access_Table(strSql, 1)
        ' From ListPrice at 14 to TrackingNo at 23, each Parameter_Out SrNo is three below the
        ' Parameter_In SrNo for the same suffix. For example, Price is 17 here and 20 there.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_ListPrice',14)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_Discount',15)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_Markup',16)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_Price',17)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_Amount',18)"
        ' Amount at 18 is two above its Parameter_Opn place at 16. Out gains one for Date and four
        ' for the ListPrice group, and loses three for the sale prices: 16 + 1 + 4 - 3 = 18.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_Supplier',19)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_Narration',20)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_LOTNo',21)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',150,'GrdTag_P_Out_BCN',22)"
        ' BCN at 22, width 150, with TrackingNo after it as in the other two Parameter grids.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Parameter_Out',100,'GrdTag_P_Out_TrackingNo',23)"
        ' TrackingNo at 23 ends the Parameter rows: 22 + 27 + 24 = 73 column rows across the three
        ' Types.
        Save_Sql_Access_Table(strSql, 1)

        'QTY and Piece tags Batch
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',200,'GrdTag_B_Opn_Name',0)"
        ' Batch_Opn runs from 0 to 33, 34 columns, and starts with Name at 0. Batch_In and
        ' Batch_Out start with Reff at 0 and Name at 1. Every Batch_Opn SrNo is therefore lower
        ' than the same tag in Batch_In, by one for the early columns and by five from Amount on.
        ' For example, Amount is 10 here against 15 in Batch_In.
        Save_Sql_Access_Table(strSql, 1)
        ' ManufDate and ExpDate at 1 and 2 are 100 wide in every Batch grid, not 150 as in the
        ' Parameter grids. Each Batch tag starts with GrdTag_B_ and then the Type suffix.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_ManufDate',1)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_ExpDate',2)"
        Save_Sql_Access_Table(strSql, 1)

        ' MRP and the three sale prices take 3 to 6 in Batch_Opn, directly after the dates.
        ' Batch_Out keeps only MRP from this group.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_MRP',3)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_SalePrice1',4)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_SalePrice2',5)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_SalePrice3',6)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_MainQty',7)"
        ' MainQty at 7 directly follows SalePrice3, with AltQty and SubQty at 8 and 9 after it.
        Save_Sql_Access_Table(strSql, 1)


        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_AltQty',8)"
        Save_Sql_Access_Table(strSql, 1)


        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_SubQty',9)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Amount',10)"
        ' Amount at 10 follows SubQty with no ListPrice group in between. In Batch_In, the four
        ' list-price columns at 11 to 14 push Amount to 15.
        Save_Sql_Access_Table(strSql, 1)

        ' Name, ManufactureName and SupplierName are 200 wide in all three Batch grids. Every
        ' other Batch column is 100.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',200,'GrdTag_B_Opn_ManufactureName',11)"
        ' ManufactureName at 11 and SupplierName at 12 come right after Amount in every Batch
        ' grid. The tag here is SupplierName, while the Parameter and SerialNo grids use Supplier.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',200,'GrdTag_B_Opn_SupplierName',12)"
        ' With SupplierName, Batch_Opn has three 200-wide columns and 31 at 100, which adds up to
        ' 600 + 3100 = 3700.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Narr',13)"
        ' Narr at 13 is the last column before the Desc block. The Batch tag is Narr, while the
        ' Parameter grids use Narration for their own column.
        Save_Sql_Access_Table(strSql, 1)

        ' Desc1 to Desc20 fill SrNo 14 to 33, the last 20 places of Batch_Opn. Every Desc block in
        ' this method ends at its first SrNo plus 19 and is the last group in its Type.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc1',14)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc2',15)"
        ' Desc2 at 15. In Batch_Opn each DescN sits at 13 + N. For example, Desc10 is 23.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc3',16)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc4',17)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc5',18)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc6',19)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc7',20)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc8',21)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc9',22)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc10',23)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc11',24)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc12',25)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc13',26)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc14',27)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc15',28)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc16',29)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc17',30)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc18',31)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc19',32)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Opn',100,'GrdTag_B_Opn_Desc20',33)"
        ' Desc20 at 33 ends Batch_Opn with 34 column rows.
        Save_Sql_Access_Table(strSql, 1)


        'Ref batch
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Reff',0)"
        ' Batch_In runs from 0 to 38, 39 columns, the longest grid set up here. It has SalePrice1
        ' to SalePrice3 at 5 to 7, and ListPrice, Discount, Markup and Price at 11 to 14. It is
        ' the only Batch grid with both groups.
        Save_Sql_Access_Table(strSql, 1)
        ' Name, still 200 wide, moves to 1 because Reff, 100 wide, takes 0 in Batch_In and
        ' Batch_Out. Batch_Opn has no Reff column.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',200,'GrdTag_B_In_Name',1)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_ManufDate',2)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_ExpDate',3)"
        Save_Sql_Access_Table(strSql, 1)
        ' MRP at 4, then the three sale prices at 5 to 7. Each of these tags is one place above
        ' its Batch_Opn SrNo.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_MRP',4)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_SalePrice1',5)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_SalePrice2',6)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_SalePrice3',7)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_MainQty',8)"
        ' MainQty at 8, followed by AltQty 9 and SubQty 10.
        Save_Sql_Access_Table(strSql, 1)


        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_AltQty',9)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_SubQty',10)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_ListPrice',11)"
        ' ListPrice at 11 directly follows SubQty. The list-price group comes after the quantities
        ' in the Batch grids, but before them is never the case here.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Discount',12)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Markup',13)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Price',14)"
        ' Price at 14 ends the four list-price columns, and Amount comes next.
        Save_Sql_Access_Table(strSql, 1)


        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Amount',15)"
        ' Amount at 15, five above its Batch_Opn place at 10, which is Reff plus the four
        ' list-price columns.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',200,'GrdTag_B_In_ManufactureName',16)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',200,'GrdTag_B_In_SupplierName',17)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Narr',18)"
        ' Narr at 18 is the last column before Desc1 at 19.
        Save_Sql_Access_Table(strSql, 1)

        ' Desc1 to Desc20 fill 19 to 38 in Batch_In.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc1',19)"
        ' In Batch_In each DescN sits at 18 + N.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc2',20)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc3',21)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc4',22)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc5',23)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc6',24)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc7',25)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc8',26)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc9',27)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc10',28)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc11',29)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc12',30)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc13',31)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc14',32)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc15',33)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc16',34)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc17',35)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc18',36)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc19',37)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_In',100,'GrdTag_B_In_Desc20',38)"
        ' Desc20 at 38 is the highest SrNo written anywhere in this method. Batch_In widths add up
        ' to 3 x 200 + 36 x 100 = 4200.
        Save_Sql_Access_Table(strSql, 1)


        'out batch
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Reff',0)"
        ' Batch_Out runs from 0 to 35, 36 columns. It has no SalePrice columns, so MainQty is 5
        ' here against 7 in Batch_Opn and 8 in Batch_In.
        Save_Sql_Access_Table(strSql, 1)
        ' Name at 1 after Reff at 0, as in Batch_In, and 200 wide.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',200,'GrdTag_B_Out_Name',1)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_ManufDate',2)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_ExpDate',3)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_MRP',4)"
        ' MRP at 4 is the only price column before the quantities in Batch_Out.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_MainQty',5)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_AltQty',6)"
        Save_Sql_Access_Table(strSql, 1)


        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_SubQty',7)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_ListPrice',8)"
        ' ListPrice at 8 follows SubQty at 7. From MainQty onward, each Batch_Out tag sits three
        ' below the same tag in Batch_In, the number of sale prices it lacks. ListPrice is 8 here
        ' and 11 there.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Discount',9)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Markup',10)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Price',11)"
        Save_Sql_Access_Table(strSql, 1)


        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Amount',12)"
        ' Amount at 12 follows Price at 11, as in Batch_In.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',200,'GrdTag_B_Out_ManufactureName',13)"
        ' ManufactureName at 13 and SupplierName at 14, both 200 wide.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',200,'GrdTag_B_Out_SupplierName',14)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Narr',15)"
        ' Narr at 15, the last column before the Desc block.
        Save_Sql_Access_Table(strSql, 1)

        ' Desc1 to Desc20 fill 16 to 35 in Batch_Out.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc1',16)"
        ' In Batch_Out each DescN sits at 15 + N.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc2',17)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc3',18)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc4',19)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc5',20)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc6',21)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc7',22)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc8',23)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc9',24)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc10',25)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc11',26)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc12',27)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc13',28)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc14',29)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc15',30)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc16',31)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc17',32)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc18',33)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc19',34)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('Batch_Out',100,'GrdTag_B_Out_Desc20',35)"
        ' Desc20 at 35 ends Batch_Out. Its widths add up to 600 + 33 x 100 = 3900, and the three
        ' Batch Types together give 34 + 39 + 36 = 109 rows.
        Save_Sql_Access_Table(strSql, 1)

        ' SerialNo_Opn runs from 0 to 29, 30 columns. SerialNum at 240 is the widest column
        ' default in this method. In all three SerialNo grids SerialNum is 0, SerialDate 1 and
        ' MainQty 2, so the early columns line up across Opn, In and Out.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',240,'GrdTag_S_Opn_SerialNum',0)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_SerialDate',1)"
        ' SerialDate at 1, 100 wide. Each SerialNo tag starts with GrdTag_S_ and then the Type
        ' suffix.
        Save_Sql_Access_Table(strSql, 1)


        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_MainQty',2)"
        ' MainQty at 2, then AltQty at 3 and SubQty at 4. The quantities come earlier in the
        ' SerialNo grids than in any Parameter or Batch grid.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_AltQty',3)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_SubQty',4)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_MRP',5)"
        ' MRP at 5 in all three SerialNo grids, followed here by the sale prices at 6 to 8.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_SalePrice1',6)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_SalePrice2',7)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_SalePrice3',8)"
        Save_Sql_Access_Table(strSql, 1)

        ' Supplier is 200 wide in the SerialNo grids but 100 in the Parameter grids, so the same
        ' column name does not share a default width across grid kinds.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',200,'GrdTag_S_Opn_Supplier',9)"
        Save_Sql_Access_Table(strSql, 1)

        ' Desc1 to Desc20 fill 10 to 29 in SerialNo_Opn.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc1',10)"
        ' SerialNo_Opn has no Amount column. Supplier at 9 follows SalePrice3 directly, and Desc1
        ' follows Supplier. None of the SerialNo grids has a Narr, Narration or LOTNo column. Here
        ' each DescN sits at 9 + N.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc2',11)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc3',12)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc4',13)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc5',14)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc6',15)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc7',16)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc8',17)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc9',18)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc10',19)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc11',20)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc12',21)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc13',22)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc14',23)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc15',24)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc16',25)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc17',26)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc18',27)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc19',28)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Opn',100,'GrdTag_S_Opn_Desc20',29)"
        ' Desc20 at 29 ends SerialNo_Opn. Its widths add up to 240 + 200 + 28 x 100 = 3240.
        Save_Sql_Access_Table(strSql, 1)

        ' SerialNo_In runs from 0 to 34, 35 columns. It adds ListPrice, Discount, Markup and Price
        ' at 9 to 12 after the sale prices, so Amount is 13 and Supplier 14.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',240,'GrdTag_S_In_SerialNum',0)"
        ' SerialNum opens SerialNo_In at 240 wide, as in the other two SerialNo grids.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_SerialDate',1)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_MainQty',2)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_AltQty',3)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_SubQty',4)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_MRP',5)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_SalePrice1',6)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_SalePrice2',7)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_SalePrice3',8)"
        ' SalePrice3 at 8. Up to this column, SerialNo_In and SerialNo_Opn use the same SrNo for
        ' every suffix.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_ListPrice',9)"
        ' ListPrice at 9 takes the slot that Supplier has in SerialNo_Opn. Supplier and every Desc
        ' column therefore sit five places later here, the four list-price columns plus Amount.
        ' Desc1 is 10 in Opn and 15 in In.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Discount',10)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Markup',11)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Price',12)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Amount',13)"
        ' Amount at 13, directly after Price.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',200,'GrdTag_S_In_Supplier',14)"
        ' Supplier at 14, 200 wide, is the last column before the Desc block.
        Save_Sql_Access_Table(strSql, 1)
        ' Desc1 to Desc20 fill 15 to 34 in SerialNo_In.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc1',15)"
        ' In SerialNo_In each DescN sits at 14 + N.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc2',16)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc3',17)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc4',18)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc5',19)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc6',20)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc7',21)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc8',22)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc9',23)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc10',24)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc11',25)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc12',26)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc13',27)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc14',28)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc15',29)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc16',30)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc17',31)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc18',32)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc19',33)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_In',100,'GrdTag_S_In_Desc20',34)"
        ' Desc20 at 34 ends SerialNo_In. Its widths add up to 240 + 200 + 33 x 100 = 3840.
        Save_Sql_Access_Table(strSql, 1)

        'out
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',240,'GrdTag_S_Out_SerialNum',0)"
        ' SerialNo_Out runs from 0 to 31, 32 columns, with no SalePrice columns. Supplier is at
        ' 11.
        Save_Sql_Access_Table(strSql, 1)

        ' SerialDate at 1, as in the other SerialNo grids.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_SerialDate',1)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_MainQty',2)"
        Save_Sql_Access_Table(strSql, 1)


        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_AltQty',3)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_SubQty',4)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_MRP',5)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_ListPrice',6)"
        ' ListPrice at 6 directly follows MRP. From ListPrice on, each tag sits three below its
        ' SerialNo_In place, matching the three sale prices this grid lacks. Price is 9 here and
        ' 12 there.
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Discount',7)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Markup',8)"
        Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Price',9)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Amount',10)"
        ' Amount at 10 comes right after Price, as in SerialNo_In.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',200,'GrdTag_S_Out_Supplier',11)"
        Save_Sql_Access_Table(strSql, 1)
        ' Desc1 to Desc20 fill 12 to 31 in SerialNo_Out.
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc1',12)"
        ' In SerialNo_Out each DescN sits at 11 + N.
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc2',13)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc3',14)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc4',15)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc5',16)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc6',17)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc7',18)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc8',19)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc9',20)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc10',21)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc11',22)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc12',23)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc13',24)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc14',25)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc15',26)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc16',27)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc17',28)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc18',29)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc19',30)"
        Save_Sql_Access_Table(strSql, 1)
        strSql = " INSERT INTO ColumnConfig  ([Type],[Width],[TagName],[SrNo]) VALUES ('SerialNo_Out',100,'GrdTag_S_Out_Desc20',31)"
        ' Desc20 at 31 is the last of the 297 inserts. SerialNo_Out widths add up to 240 + 200 +
        ' 30 x 100 = 3440, and the SerialNo Types give 30 + 35 + 32 = 97 rows.
        Save_Sql_Access_Table(strSql, 1)


    End Sub


End Class
