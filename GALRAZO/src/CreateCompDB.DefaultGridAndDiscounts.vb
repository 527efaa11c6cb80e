' Seeds a company database with default master settings. The grid-setting routine passes its code
' and voucher type straight to SaveSeriesGridSetting. The discount routine writes a fixed set of
' DisStructure rows, two per master code. Each row is its own INSERT statement, sent through
' Save_Sql_Access_Table with the argument 1. Discount rows use master codes 501 to 508, and markup
' rows use 526 to 532 plus 540. Neither routine reads the database first, so calling one again
' sends the same writes again.
Imports System.Data.OleDb

Partial Public Class CreateCompDB

    ''' <summary>
    ''' Makes no decision of its own: Code and VchType are forwarded unchanged, so this wrapper adds
    ''' no checks on either value.
    ''' </summary>
    Public Sub InsertDefaultMaster_GridSetting(ByVal Code As Long, ByVal VchType As Integer)
        SaveSeriesGridSetting(Code, VchType)
    End Sub

    ''' <summary>
    ''' Inserts 32 rows: 16 master codes, each given Srno 1 and 2. Because Srno restarts at 1 for
    ''' every master code, the pair of MasterCode and Srno tells rows apart, not Srno alone. AccPost
    ''' and AccHeadPost are 0 and AffectCostGoods is -1 in every row. Only MasterCode, DisCaption,
    ''' NatureDisc and ValueCalOn vary from row to row.
    ''' </summary>
    Public Sub InsertDefaultMaster_DisStructure()
        ' One string is reused for every statement; each assignment replaces the whole text, so
        ' each statement must be saved before the next assignment overwrites it.
        Dim SqlStr As String = ""
        'Primary Sales
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (1,501,'Discount 1',0,0,0,0,-1)"
        ' Each row goes in on its own call, with no transaction wrapping the calls here, so rows
        ' are written one at a time in the order listed.
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,501,'Discount 2',0,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        'Secondary Sales
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (1,502,'Discount 1',0,1,0,0,-1)"
        ' Secondary sales rows differ from primary sales rows only in ValueCalOn, which is 1 here
        ' instead of 0.
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,502,'Discount 2',0,1,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        'Sales Return
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (1,503,'Discount 1',0,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,503,'Discount 2',0,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        'Primary Purchase
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (1,504,'Discount 1',2,0,0,0,-1)"
        ' Purchase-side codes vary NatureDisc instead of ValueCalOn: 504 uses 2, 505 uses 3, 506
        ' uses 1 and 507 uses 4. Every sales-side code uses 0.
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,504,'Discount 2',2,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        'Secondary Purchase
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                  " VALUES (1,505,'Discount 1',3,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,505,'Discount 2',3,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        'Purchase Return
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                  " VALUES (1,506,'Discount 1',1,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,506,'Discount 2',1,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        'Purchase Order
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                  " VALUES (1,507,'Discount 1',4,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,507,'Discount 2',4,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        ' Code 508 keeps NatureDisc 0 and is the only discount code with ValueCalOn 2.
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (1,508,'Discount 1',0,2,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,508,'Discount 2',0,2,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)


        ' Markup rows start here. Each markup code copies the NatureDisc and ValueCalOn pair of
        ' one discount code, and only the caption changes from Discount to Markup. For example,
        ' 526 matches 501 with (0,0), 527 matches 502 with (0,1), 529 matches 508 with (0,2) and
        ' 540 matches 507 with (4,0).
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (1,526,'Markup 1',0,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,526,'Markup 2',0,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        ' Mirrors discount code 502: ValueCalOn 1 is the only difference from 526.
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (1,527,'Markup 1',0,1,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,527,'Markup 2',0,1,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        'Sales Return
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (1,528,'Markup 1',0,0,0,0,-1)"
        ' Same values as 526, just as sales return discount code 503 repeats primary sales code
        ' 501.
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,528,'Markup 2',0,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        ' Mirrors discount code 508, the other row set with ValueCalOn 2.
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (1,529,'Markup 1',0,2,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,529,'Markup 2',0,2,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        ' Codes 530, 531 and 532 mirror discount codes 504, 505 and 506, with NatureDisc 2, 3 and
        ' 1 in that order.
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                  " VALUES (1,530,'Markup 1',2,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,530,'Markup 2',2,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                  " VALUES (1,531,'Markup 1',3,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,531,'Markup 2',3,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        'Purchase Return
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                  " VALUES (1,532,'Markup 1',1,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,532,'Markup 2',1,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)

        'Purchase Order
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                  " VALUES (1,540,'Markup 1',4,0,0,0,-1)"
        ' The markup codes run from 526 to 532 and then jump to 540 for this last pair, so the set
        ' is not one contiguous range.
        Save_Sql_Access_Table(SqlStr, 1)
        SqlStr = " INSERT INTO DisStructure ([Srno],[MasterCode],[DisCaption],[NatureDisc],[ValueCalOn],[AccPost],[AccHeadPost],[AffectCostGoods]) " & _
                 " VALUES (2,540,'Markup 2',4,0,0,0,-1)"
        Save_Sql_Access_Table(SqlStr, 1)
    End Sub

End Class
