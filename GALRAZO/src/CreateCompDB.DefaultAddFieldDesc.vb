' Seeds the MasterAddFldDesc table with a fixed set of default additional-field descriptions, four
' per master code, for four master codes. Each row is written as a literal SQL INSERT and handed
' to Save_Sql_Access_Table with the argument 1, one statement per call. The method has no
' parameters and no return value.
Imports System.Data.OleDb

Partial Public Class CreateCompDB
    ''' <summary>
    ''' Sends sixteen INSERT statements in a fixed order: master codes 270, 269, 1375, then 1485,
    ''' each with SrNo 1 to 4. It does not look for existing rows first, so a second call sends the
    ''' same sixteen statements again. Every row uses the same settings: ChrSize 50, PickItemInfo 0,
    ''' AddDesType 1, and empty strings for NatureValue, MapWith and ValueThrough. Only MasterCode,
    ''' SrNo and Caption differ between rows.
    ''' </summary>
    Public Sub InsertDefaultMasterAddFldDesc()
        Dim strSql As String = ""

        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (270,1,'Line 1',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (270,2,'Line 2',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (270,3,'Line 3',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (270,4,'Line 4',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        ' Master code 269 gets the same four rows as 270. Its block comes after 270's, so
        ' statement order does not follow numeric order.
        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (269,1,'Line 1',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (269,2,'Line 2',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (269,3,'Line 3',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (269,4,'Line 4',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        ' The block for master code 1375 repeats the four-row pattern with no other change.
        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (1375,1,'Line 1',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (1375,2,'Line 2',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (1375,3,'Line 3',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (1375,4,'Line 4',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        ' The last block, for master code 1485, follows the same pattern. To add another master
        ' code, copy the four statements and change only the first value.
        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (1485,1,'Line 1',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (1485,2,'Line 2',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (1485,3,'Line 3',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

        ' This is the sixteenth and final insert.
        strSql = " INSERT INTO MasterAddFldDesc ([MasterCode],[SrNo],[Caption],[ChrSize],[PickItemInfo],[AddDesType],[NatureValue],[MapWith],[ValueThrough]) values (1485,4,'Line 4',50,0,1,'','','')"
        Call Save_Sql_Access_Table(strSql, 1)

    End Sub

End Class
