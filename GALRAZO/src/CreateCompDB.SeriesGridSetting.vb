' Seeds the GridSetting table with a default column layout for one series: SaveSeriesGridSetting
' writes one row per grid column, and every row carries the given series code. The voucher type
' chooses one of two fixed layouts. The value 35 gets 38 columns and any other value gets 100
' columns. Each row is built as a literal INSERT string and passed at once to
' Save_Sql_Access_Table, so the rows are written one statement at a time, in the order they appear
' here.
Partial Public Class CreateCompDB


    ''' <summary>
    ''' MasterCode becomes the SeriesCode of every inserted row, and VchType only chooses the
    ''' layout; neither is checked. MasterCode is a Long, so concatenation writes it as an unquoted
    ''' number, for example 12 or -5, in the fifth value position. Nothing here deletes rows already
    ''' stored for this series first. Whether a second call with the same MasterCode adds a
    ''' duplicate set therefore depends only on constraints defined on GridSetting. There is no Try
    ''' block, so an exception from any insert goes to the caller and the later statements in the
    ''' branch never run.
    ''' </summary>
    Public Sub SaveSeriesGridSetting(ByVal MasterCode As Long, ByVal VchType As Long)
        ' SqlStr is a scratch buffer. Each block replaces its whole value before the call, so no
        ' text from one statement carries into the next, and the empty initial value is never
        ' sent.
        Dim SqlStr As String = ""
        ' Only the exact value 35 chooses the short layout. Zero, negative values and every other
        ' code fall through to the Else branch. The branches share no statements, so a series gets
        ' one complete layout or the other, never a mix.
        If VchType = 35 Then
            ' Every statement in both branches lists the same ten columns in the same order, and
            ' the VALUES are matched by position, so a new row must keep that order. On every row,
            ' Defwidth repeats width and DefSeq repeats SrNo, so a newly seeded series starts with
            ' its current and Def-prefixed values equal. FldType is 1 on every row in both
            ' branches. At 265, this first column is the widest in this layout, and it starts
            ' visible.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (0 ,'Packing Material',265,'GrdTag_ItemName'," & MasterCode & " ,1,1,265,1,0)"
            ' Every call in this method passes 1 as the second argument to Save_Sql_Access_Table.
            ' Only the SQL text changes from call to call, so a new row only needs a new string
            ' followed by the same call.
            Save_Sql_Access_Table(SqlStr, 1)

            ' Worked example with MasterCode 12: this line builds "... VALUES (1
            ' ,'Qty',80,'GrdTag_Qty',12 ,1,1,80,1,1)". Reading by position, that is SrNo 1, width
            ' 80, SeriesCode 12, Visible 1, DefaultValue 1, Defwidth 80, FldType 1 and DefSeq 1.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (1 ,'Qty',80,'GrdTag_Qty'," & MasterCode & " ,1,1,80,1,1)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' At 70, Unit is the narrowest column in this layout. Only five rows in this branch
            ' start with Visible 1: SrNo 0, 1, 2, 5 and 6. Their widths add up to 265 + 80 + 70 +
            ' 100 + 100 = 615, the starting width of the visible grid.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (2 ,'Unit',70 ,'GrdTag_Unit'," & MasterCode & " ,1,1,70,1,2)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Packing No is the first row here with Visible 0. Its DefaultValue is still 1, and in
            ' this branch DefaultValue is 1 on every row whatever the visibility. The two flags
            ' are therefore stored independently, and code that reads them cannot derive one from
            ' the other for this layout.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (3 ,'Packing No',100 ,'GrdTag_PackingNo'," & MasterCode & " ,0,1,100,1,3)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Marka follows the same pattern as Packing No: hidden, width 100, DefaultValue 1.
            ' SrNo and DefSeq are both 4.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (4 ,'Marka',100 ,'GrdTag_Marka'," & MasterCode & " ,0,1,100,1,4)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Packed Qty and Packed Unit start visible again after two hidden rows. The visible
            ' columns are therefore not contiguous in SrNo order: they run 0, 1, 2 and then 5, 6.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (5 ,'Packed Qty',100 ,'GrdTag_PackedQty'," & MasterCode & " ,1,1,100,1,5)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Packed Unit pairs with Packed Qty above. Both are visible at width 100, and their
            ' SrNo values 5 and 6 match their DefSeq values.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (6 ,'Packed Unit',100 ,'GrdTag_PackedUnit'," & MasterCode & " ,1,1,100,1,6)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Several GridID values occur in both branches at different positions. GrdTag_AltQty
            ' is SrNo 7 here but 18 in the other layout, GrdTag_Qty is 1 here and 10 there, and
            ' GrdTag_SubQty is 11 here and 24 there. So the SrNo of a given GridID depends on
            ' which voucher type seeded the series.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (7 ,'Packed Alt Qty',100 ,'GrdTag_AltQty'," & MasterCode & " ,0,1,100,1,7)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (8 ,'Packed Alt Unit',100 ,'GrdTag_AltUnit'," & MasterCode & " ,0,1,100,1,8)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The alternate group occupies SrNo 7 to 10 in the order quantity, unit, conversion
            ' unit, conversion factor. All four rows are hidden at width 100.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (9 ,'Packed Alt Con Unit',100 ,'GrdTag_AltConUnit'," & MasterCode & " ,0,1,100,1,9)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (10 ,'Packed Alt Con Factor',100 ,'GrdTag_AltConFactor'," & MasterCode & " ,0,1,100,1,10)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The sub group at SrNo 11 to 14 repeats the alternate group at 7 to 10, shifted by
            ' four. The suffixes run in the same order, and width and flags are the same, so SrNo
            ' 13 (SubConUnit) lines up with SrNo 9 (AltConUnit).
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (11 ,'Packed Sub Qty',100 ,'GrdTag_SubQty'," & MasterCode & " ,0,1,100,1,11)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (12 ,'Packed Sub Unit',100 ,'GrdTag_SubUnit'," & MasterCode & " ,0,1,100,1,12)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (13 ,'Packed Sub Con Unit',100 ,'GrdTag_SubConUnit'," & MasterCode & " ,0,1,100,1,13)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (14 ,'Packed Sub Con Factor',100 ,'GrdTag_SubConFactor'," & MasterCode & " ,0,1,100,1,14)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Gross Weight and Value at SrNo 15 and 16 are hidden at width 100, like the
            ' surrounding rows. Every row from 3 to 37 is 100 wide except Remarks.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (15 ,'Gross Weight',100 ,'GrdTag_GrossWeight'," & MasterCode & " ,0,1,100,1,15)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (16 ,'Value',100 ,'GrdTag_Value'," & MasterCode & " ,0,1,100,1,16)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' At 200, Remarks is the only row after SrNo 2 whose width is not 100. Both width and
            ' Defwidth are set to 200, so the pair stays matched.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (17 ,'Remarks',200 ,'GrdTag_Remarks'," & MasterCode & " ,0,1,200,1,17)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Desc1 to Desc20 fill SrNo 18 to 37. Caption number n sits at SrNo n + 17, for
            ' example Desc1 at 18, Desc10 at 27 and Desc20 at 37. Every one of them is hidden at
            ' width 100 with DefaultValue 1.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (18 ,'Desc1',100 ,'GrdTag_Desc1'," & MasterCode & " ,0,1,100,1,18)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (19 ,'Desc2',100 ,'GrdTag_Desc2'," & MasterCode & " ,0,1,100,1,19)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (20 ,'Desc3',100 ,'GrdTag_Desc3'," & MasterCode & " ,0,1,100,1,20)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (21 ,'Desc4',100 ,'GrdTag_Desc4'," & MasterCode & " ,0,1,100,1,21)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (22 ,'Desc5',100 ,'GrdTag_Desc5'," & MasterCode & " ,0,1,100,1,22)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (23 ,'Desc6',100 ,'GrdTag_Desc6'," & MasterCode & " ,0,1,100,1,23)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (24 ,'Desc7',100 ,'GrdTag_Desc7'," & MasterCode & " ,0,1,100,1,24)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (25 ,'Desc8',100 ,'GrdTag_Desc8'," & MasterCode & " ,0,1,100,1,25)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (26 ,'Desc9',100 ,'GrdTag_Desc9'," & MasterCode & " ,0,1,100,1,26)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Desc10 sits at SrNo 27, halfway through the description run, with the same flags as
            ' Desc1. Only the caption, GridID and the two sequence numbers change from one Desc
            ' row to the next.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (27 ,'Desc10',100 ,'GrdTag_Desc10'," & MasterCode & " ,0,1,100,1,27)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (28 ,'Desc11',100 ,'GrdTag_Desc11'," & MasterCode & " ,0,1,100,1,28)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (29 ,'Desc12',100 ,'GrdTag_Desc12'," & MasterCode & " ,0,1,100,1,29)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (30 ,'Desc13',100 ,'GrdTag_Desc13'," & MasterCode & " ,0,1,100,1,30)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (31 ,'Desc14',100 ,'GrdTag_Desc14'," & MasterCode & " ,0,1,100,1,31)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (32 ,'Desc15',100 ,'GrdTag_Desc15'," & MasterCode & " ,0,1,100,1,32)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (33 ,'Desc16',100 ,'GrdTag_Desc16'," & MasterCode & " ,0,1,100,1,33)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (34 ,'Desc17',100 ,'GrdTag_Desc17'," & MasterCode & " ,0,1,100,1,34)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (35 ,'Desc18',100 ,'GrdTag_Desc18'," & MasterCode & " ,0,1,100,1,35)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (36 ,'Desc19',100 ,'GrdTag_Desc19'," & MasterCode & " ,0,1,100,1,36)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' This is the last row of this layout, SrNo 37, which makes 38 rows numbered 0 to 37.
            ' A column appended here would take SrNo and DefSeq 38 to keep the numbering unbroken.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (37 ,'Desc20',100 ,'GrdTag_Desc20'," & MasterCode & " ,0,1,100,1,37)"
            Save_Sql_Access_Table(SqlStr, 1)

        Else

            ' The Else layout starts with Item Name at width 635, the widest column either branch
            ' creates. Its GridID is GrdTag_ItmName, while the voucher-type-35 layout uses
            ' GrdTag_ItemName for its first row. So the first column of the two layouts does not
            ' share a GridID.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (0 ,'Item Name',635,'GrdTag_ItmName' ," & MasterCode & " ,1,1,635,1,0)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' From this row to the end of the branch, Visible and DefaultValue are equal on every
            ' row. Only five rows have both set to 1: SrNo 0, 10, 11, 60 and 78.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (1 ,'Alias Selected',100,'GrdTag_Alias' ," & MasterCode & " ,0,0,100,1,1)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Account to Post and UBC No. (SrNo 30) are the only 110-wide rows. Most rows in this
            ' branch are 75 wide, with a few at 100, 120 or 130.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (2 ,'Account to Post',110 ,'GrdTag_AccountPost' ," & MasterCode & " ,0,0,110,1,2)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (3 ,'Price List',100 ,'GrdTag_PriceCategory'," & MasterCode & " ,0,0,100,1,3)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (4 ,'Item GRP',100 ,'GrdTag_ItemGRP'," & MasterCode & " ,0,0,100,1,4)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (5 ,'Item MC',100 ,'GrdTag_MC'," & MasterCode & " ,0,0,100,1,5)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Spaces around the values and commas differ from row to row, for example "0 ,0" here
            ' and "," with no space on the next row. SQL ignores this whitespace, so the values
            ' stored do not change.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (6 ,'Item AdFld1',100 ,'GrdTag_ItemAddFld1'," & MasterCode & " ,0 ,0,100,1,6)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The Item AdFld rows fill SrNo 6 to 8 in number order and match the 100-wide block
            ' that starts at Price List.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (7 ,'Item AdFld2',100 ,'GrdTag_ItemAddFld2'," & MasterCode & ",0 ,0,100,1,7)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (8 ,'Item AdFld3',100 ,'GrdTag_ItemAddFld3' ," & MasterCode & " ,0 ,0,100,1,8)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Item MRP opens the run of 75-wide rows that continues through SrNo 27. Only SrNo 0
            ' to 8 before it are wider.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (9 ,'Item MRP',75 ,'GrdTag_ItemMRP' ," & MasterCode & " ,0 ,0,75,1,9)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Qty at SrNo 10 is the first visible row after Item Name. With MasterCode 12, it
            ' becomes "... VALUES (10 ,'Qty',75 ,'GrdTag_Qty' ,12 ,1 ,1,75,1,10)".
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (10 ,'Qty',75 ,'GrdTag_Qty' ," & MasterCode & " ,1 ,1,75,1,10)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Unit at SrNo 11 is visible alongside Qty. Together with Item Name, Net Price and
            ' NetAmt, the visible widths here total 635 + 75 + 75 + 130 + 120 = 1035.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (11 ,'Unit',75 ,'GrdTag_Unit' ," & MasterCode & " ,1 ,1,75,1,11)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The MU group at SrNo 12 to 15 has four rows: quantity, unit, free quantity and list
            ' price. It has no conversion-factor rows, unlike the AU and SU groups that follow.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (12 ,'Qty (MU)',75 ,'GrdTag_MainQty' ," & MasterCode & " ,0 ,0,75,1,12)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (13 ,'Unit (MU)',75 ,'GrdTag_MainUnit' ," & MasterCode & " ,0 ,0,75,1,13)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The caption 'Free Qty' is used again at SrNo 84 with GridID GrdTag_FreeMU. Captions
            ' are not unique in this layout; the GridID is what tells the rows apart.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (14 ,'Free Qty',75 ,'GrdTag_FreeQty' ," & MasterCode & " ,0 ,0,75,1,14)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (15 ,'List Price',75 ,'GrdTag_ListPriceMU' ," & MasterCode & " ,0,0,75 ,1,15)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The AU group occupies SrNo 16 to 21 in this order: conversion factor, conversion
            ' factor type, quantity, unit, free quantity, list price.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (16 ,'Con.Fact (AU)',75 ,'GrdTag_ConFAU' ," & MasterCode & " ,0,0,75 ,1,16)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (17 ,'Con.FactType (AU)',75 ,'GrdTag_ConFTypeAU' ," & MasterCode & " ,0,0,75 ,1,17)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (18 ,'Qty (AU)',75 ,'GrdTag_AltQty' ," & MasterCode & " ,0 ,0,75,1,18)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (19 ,'Unit (AU)',75 ,'GrdTag_AltUnit' ," & MasterCode & " ,0,0,75 ,1,19)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (20 ,'Free Qty (AU)',75 ,'GrdTag_FreeAU' ," & MasterCode & " ,0 ,0,75,1,20)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (21 ,'List Price AU',75 ,'GrdTag_ListPriceAU' ," & MasterCode & " ,0,0,75 ,1,21)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The SU group at SrNo 22 to 27 repeats the AU group shifted by six. For example,
            ' Con.FactType (SU) at 23 corresponds to Con.FactType (AU) at 17, and List Price SU at
            ' 27 to List Price AU at 21.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (22 ,'Con.Fact (SU)',75 ,'GrdTag_ConFSU' ," & MasterCode & " ,0,0,75 ,1,22)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (23 ,'Con.FactType (SU)',75 ,'GrdTag_ConFTypeSU' ," & MasterCode & " ,0,0,75 ,1,23)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (24 ,'Qty (SU)',75 ,'GrdTag_SubQty' ," & MasterCode & " ,0 ,0,75,1,24)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (25 ,'Unit (SU)',75 ,'GrdTag_SubUnit' ," & MasterCode & " ,0,0,75 ,1,25)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (26 ,'Free Qty (SU)',75 ,'GrdTag_FreeSU' ," & MasterCode & ",0 ,0,75,1,26)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (27 ,'List Price SU',75 ,'GrdTag_ListPriceSU' ," & MasterCode & " ,0,0,75 ,1,27)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Price Per Unit at 120 and List Price AllUnit at 130 are wider than the unit-specific
            ' price rows around them. As on every row, width and Defwidth carry the same number.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (28 ,'Price Per Unit',120 ,'GrdTag_RatePerUnit' ," & MasterCode & " ,0,0,120 ,1,28)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (29 ,'List Price AllUnit',130 ,'GrdTag_ListPriceAllUnit' ," & MasterCode & " ,0 ,0,130,1,29)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (30 ,'UBC No.',110 ,'GrdTag_BCN' ," & MasterCode & " ,0 ,0,110,1,30)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Param1 to Param5 fill SrNo 31 to 35, all hidden at width 120. Param n sits at SrNo n
            ' + 30.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (31 ,'Param1',120 ,'GrdTag_Para1' ," & MasterCode & " ,0 ,0,120,1,31)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (32 ,'Param2',120 ,'GrdTag_Para2' ," & MasterCode & " ,0,0,120 ,1,32)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (33 ,'Param3',120,'GrdTag_Para3' ," & MasterCode & " ,0,0,120 ,1,33)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (34 ,'Param4',120 ,'GrdTag_Para4' ," & MasterCode & " ,0,0,120 ,1,34)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (35 ,'Param5',120,'GrdTag_Para5' ," & MasterCode & " ,0,0,120 ,1,35)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The discount block alternates percentage and amount. Dis n % sits at SrNo 34 + 2n
            ' and DisAmt n at 35 + 2n, so Dis3 % is at 40 and DisAmt3 at 41. The block runs to 45
            ' and is followed by the total at 46 and the after-discount price at 47.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (36 ,'Dis1 %',75 ,'GrdTag_Discount1' ," & MasterCode & " ,0,0,75 ,1,36)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (37 ,'DisAmt1',75 ,'GrdTag_DisAmt1' ," & MasterCode & " ,0 ,0,75,1,37)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (38 ,'Dis2 %',75 ,'GrdTag_Discount2' ," & MasterCode & " ,0,0 ,75,1,38)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (39 ,'DisAmt2',75 ,'GrdTag_DisAmt2' ," & MasterCode & " ,0 ,0,75,1,39)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (40 ,'Dis3 %',75 ,'GrdTag_Discount3' ," & MasterCode & " ,0,0,75 ,1,40)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (41 ,'DisAmt3',75 ,'GrdTag_DisAmt3' ," & MasterCode & " ,0 ,0,75,1,41)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (42 ,'Dis4 %',75 ,'GrdTag_Discount4' ," & MasterCode & " ,0 ,0,75,1,42)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (43 ,'DisAmt4',75 ,'GrdTag_DisAmt4' ," & MasterCode & " ,0 ,0,75,1,43)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (44 ,'Dis5 %',75 ,'GrdTag_Discount5' ," & MasterCode & " ,0,0,75 ,1,44)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (45 ,'DisAmt5',75 ,'GrdTag_DisAmt5' ," & MasterCode & " ,0 ,0,75,1,45)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (46 ,'T.Dis',75 ,'GrdTag_TotalDis' ," & MasterCode & " ,0 ,0,75,1,46)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (47 ,'Price After Discount',75 ,'GrdTag_AfterDiscount' ," & MasterCode & " ,0 ,0,75,1,47)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The markup block at 48 to 57 follows the discount pattern shifted by twelve. Mrk n %
            ' sits at SrNo 46 + 2n and MarkAmt n at 47 + 2n, so Mrk2 % is at 50 and MarkAmt2 at
            ' 51. T.Mrk follows at 58.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (48 ,'Mrk1 %',75 ,'GrdTag_Markup1' ," & MasterCode & " ,0,0,75 ,1,48)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (49 ,'MarkAmt1',75 ,'GrdTag_MarkAmt1' ," & MasterCode & " ,0 ,0,75,1,49)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (50 ,'Mrk2 %',75 ,'GrdTag_Markup2' ," & MasterCode & " ,0,0 ,75,1,50)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (51 ,'MarkAmt2',75 ,'GrdTag_MarkAmt2' ," & MasterCode & " ,0 ,0,75,1,51)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (52 ,'Mrk3 %',75 ,'GrdTag_Markup3' ," & MasterCode & " ,0,0,75 ,1,52)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (53 ,'MarkAmt3',75 ,'GrdTag_MarkAmt3' ," & MasterCode & " ,0 ,0,75,1,53)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (54 ,'Mrk4 %',75 ,'GrdTag_Markup4' ," & MasterCode & " ,0,0,75 ,1,54)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (55 ,'MarkAmt4',75 ,'GrdTag_MarkAmt4' ," & MasterCode & " ,0 ,0,75,1,55)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (56 ,'Mrk5 %',75 ,'GrdTag_Markup5' ," & MasterCode & " ,0,0 ,75,1,56)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (57 ,'MarkAmt5',75 ,'GrdTag_MarkAmt5' ," & MasterCode & " ,0 ,0,75,1,57)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (58 ,'T.Mrk',75 ,'GrdTag_TotalMrk' ," & MasterCode & " ,0,0,75 ,1,58)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Unit Selected at SrNo 59 is the one 120-wide row between the markup block and Net
            ' Price.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (59 ,'Unit Selected',120 ,'GrdTag_PerUnitSelection' ," & MasterCode & " ,0 ,0,120,1,59)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Net Price at SrNo 60 is one of the five visible rows and, at 130, the widest of them
            ' after Item Name.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (60 ,'Net Price',130 ,'GrdTag_NetPriceAllUnit' ," & MasterCode & " ,1 ,1,130,1,60)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The three per-unit net price rows at 61 to 63 keep the MU, AU, SU order used by the
            ' earlier unit groups.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (61 ,'Net Price (MU)',75 ,'GrdTag_NetPriceMU' ," & MasterCode & " ,0 ,0,75,1,61)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (62 ,'Net Price (AU)',75 ,'GrdTag_NetPriceAU' ," & MasterCode & " ,0 ,0,75,1,62)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (63 ,'Net Price (SU)',75 ,'GrdTag_NetPriceSU' ," & MasterCode & " ,0 ,0,75,1,63)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Amount Before Tax at SrNo 64 starts the tax block, which ends with TaxAmt at 77.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (64 ,'Amount Before Tax',75 ,'GrdTag_AmtBeforTax' ," & MasterCode & " ,0 ,0,75,1,64)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Within the tax block, each rate row is followed directly by its amount row. IGST is
            ' at 65 and 66, its cess pair at 67 and 68, the A.Cess pair at 69 and 70, CGST at 71
            ' and 72, and SGST at 73 and 74. The general Tax (%), TaxType and TaxAmt rows follow
            ' at 75 to 77.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (65 ,'IGST %',75 ,'GrdTag_IGSTPer' ," & MasterCode & " ,0,0,75 ,1,65)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (66 ,'IGSTAmt',75 ,'GrdTag_IGSTAmt' ," & MasterCode & " ,0,0 ,75,1,66)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (67 ,'Cess IGST %',75 ,'GrdTag_CessIGSTPer' ," & MasterCode & " ,0,0,75 ,1,67)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (68 ,'Cess IGST Amt',75 ,'GrdTag_CessIGSTAmt' ," & MasterCode & " ,0,0 ,75,1,68)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (69 ,'A.Cess IGST %',75 ,'GrdTag_ACessIGSTPer' ," & MasterCode & " ,0,0,75 ,1,69)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (70 ,'A.Cess IGST Amt',75 ,'GrdTag_ACessIGSTAmt' ," & MasterCode & " ,0,0 ,75,1,70)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (71 ,'CGST %',75 ,'GrdTag_CGSTPer' ," & MasterCode & " ,0,0,75 ,1,71)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (72 ,'CGSTAmt',75 ,'GrdTag_CGSTAmt' ," & MasterCode & " ,0,0 ,75,1,72)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (73 ,'SGST %',75 ,'GrdTag_SGSTPer' ," & MasterCode & " ,0,0,75 ,1,73)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (74 ,'SGSTAmt',75 ,'GrdTag_SGSTAmt' ," & MasterCode & " ,0,0,75 ,1,74)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (75 ,'Tax (%)',75 ,'GrdTag_TaxPer' ," & MasterCode & " ,0,0,75 ,1,75)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (76 ,'TaxType',75 ,'GrdTag_TaxType' ," & MasterCode & " ,0,0,75 ,1,76)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (77 ,'TaxAmt',75 ,'GrdTag_TaxAmt' ," & MasterCode & " ,0,0,75 ,1,77)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' NetAmt at SrNo 78 is the last row in this layout that starts visible. It is 120
            ' wide, with DefaultValue 1 like the other visible rows.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (78 ,'NetAmt',120 ,'GrdTag_NetAmt' ," & MasterCode & " ,1,1,120 ,1,78)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (79 ,'HSNCode',75 ,'GrdTag_HSNCode' ," & MasterCode & " ,0,0 ,75,1,79)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The notional pair at 80 and 81 and the two structure rows at 82 and 83 are all
            ' hidden at width 75.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (80 ,'Notional %',75 ,'GrdTag_NotionalPer' ," & MasterCode & " ,0,0,75 ,1,80)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (81 ,'Notional Amount',75 ,'GrdTag_NotionalAmt' ," & MasterCode & " ,0,0 ,75,1,81)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (82 ,'DisStructure',75 ,'GrdTag_DisStructure' ," & MasterCode & " ,0,0,75 ,1,82)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (83 ,'MarkStructure',75 ,'GrdTag_MarkStructure' ," & MasterCode & " ,0,0 ,75,1,83)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' This second 'Free Qty' row uses GridID GrdTag_FreeMU, not GrdTag_FreeQty. It is
            ' followed by Free Unit at 85.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (84 ,'Free Qty',75 ,'GrdTag_FreeMU' ," & MasterCode & " ,0 ,0,75,1,84)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (85 ,'Free Unit',75 ,'GrdTag_FreeUnit' ," & MasterCode & " ,0 ,0,75,1,85)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' 'Alias' at SrNo 86 (GrdTag_ItemMasterAlias) is a different row from 'Alias Selected'
            ' at SrNo 1 (GrdTag_Alias).
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (86 ,'Alias',75 ,'GrdTag_ItemMasterAlias' ," & MasterCode & " ,0 ,0,75,1,86)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Serial No. and the two Multi Price rows at 87 to 89 are all 120 wide and hidden.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (87 ,'Serial No.',120,'GrdTag_ItemSrno' ," & MasterCode & " ,0,0,120 ,1,87)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (88 ,'Multi Price code',120,'GrdTag_ItemMultiPriceLst' ," & MasterCode & " ,0,0,120 ,1,88)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption],[width],[GridID],[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq) VALUES (89 ,'Multi Price',120,'GrdTag_ItemMultiPriceName' ," & MasterCode & " ,0,0,120 ,1,89)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Rows 90 to 98 use their GridID text as the Caption, so the stored header is the tag
            ' itself until the caption is changed. Their column lists contain extra spaces, which
            ' the SQL parser ignores.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption] ,[width] ,[GridID] ,[SeriesCode] ,[Visible] ,[DefaultValue],Defwidth,FldType ,DefSeq ) VALUES (90 ,'GrdTag_BillMainQty',75 ,'GrdTag_BillMainQty' ," & MasterCode & " ,0 ,0,75,1,90)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption] ,[width] ,[GridID] ,[SeriesCode] ,[Visible] ,[DefaultValue],Defwidth,FldType ,DefSeq ) VALUES (91 ,'GrdTag_BillFreeMU',75 ,'GrdTag_BillFreeMU' ," & MasterCode & " ,0 ,0,75,1,91)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption] ,[width] ,[GridID] ,[SeriesCode] ,[Visible] ,[DefaultValue],Defwidth,FldType ,DefSeq ) VALUES (92 ,'GrdTag_BillAltQty',75 ,'GrdTag_BillAltQty' ," & MasterCode & " ,0 ,0,75,1,92)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The Bill rows at 90 to 95 alternate quantity and free quantity in MU, AU, SU order.
            ' For example, BillFreeAU at 93 follows BillAltQty at 92.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption] ,[width] ,[GridID] ,[SeriesCode] ,[Visible] ,[DefaultValue],Defwidth,FldType ,DefSeq ) VALUES (93 ,'GrdTag_BillFreeAU',75 ,'GrdTag_BillFreeAU' ," & MasterCode & " ,0 ,0,75,1,93)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption] ,[width] ,[GridID] ,[SeriesCode] ,[Visible] ,[DefaultValue],Defwidth,FldType ,DefSeq ) VALUES (94 ,'GrdTag_BillSubQty',75 ,'GrdTag_BillSubQty' ," & MasterCode & " ,0 ,0,75,1,94)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption] ,[width] ,[GridID] ,[SeriesCode] ,[Visible] ,[DefaultValue],Defwidth,FldType ,DefSeq ) VALUES (95 ,'GrdTag_BillFreeSU',75 ,'GrdTag_BillFreeSU' ," & MasterCode & " ,0 ,0,75,1,95)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' The three PlusFree rows at 96 to 98 keep the MU, AU, SU order of the Bill rows above
            ' them.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption] ,[width] ,[GridID] ,[SeriesCode] ,[Visible] ,[DefaultValue],Defwidth,FldType ,DefSeq ) VALUES (96 ,'GrdTag_BillMainPlusFree',75 ,'GrdTag_BillMainPlusFree' ," & MasterCode & " ,0 ,0,75,1,96)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption] ,[width] ,[GridID] ,[SeriesCode] ,[Visible] ,[DefaultValue],Defwidth,FldType ,DefSeq ) VALUES (97 ,'GrdTag_BillAltPlusFree',75 ,'GrdTag_BillAltPlusFree' ," & MasterCode & " ,0 ,0,75,1,97)"
            Save_Sql_Access_Table(SqlStr, 1)

            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption] ,[width] ,[GridID] ,[SeriesCode] ,[Visible] ,[DefaultValue],Defwidth,FldType ,DefSeq ) VALUES (98 ,'GrdTag_BillSubPlusFree',75 ,'GrdTag_BillSubPlusFree' ," & MasterCode & " ,0 ,0,75,1,98)"
            Save_Sql_Access_Table(SqlStr, 1)

            ' Tracking ID at SrNo 99 is the final row, so this layout has 100 rows numbered 0 to
            ' 99. A column appended after it would take SrNo and DefSeq 100 to keep the sequence
            ' unbroken.
            SqlStr = "INSERT INTO GridSetting ([SrNo],[Caption] ,[width] ,[GridID] ,[SeriesCode] ,[Visible] ,[DefaultValue],Defwidth,FldType ,DefSeq ) VALUES (99 ,'Tracking ID',120 ,'GrdTag_TrackingID' ," & MasterCode & " ,0 ,0,120,1,99)"
            Save_Sql_Access_Table(SqlStr, 1)

        End If
    End Sub

End Class
