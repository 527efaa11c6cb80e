' Seeds the MasterSTPTMultiTax table with a fixed set of default rows through a single method of
' the CreateCompDB partial class. Each INSERT is built as literal SQL text and passed to
' Save_Sql_Access_Table with a second argument of 1. There is one statement per call, and nothing
' here batches the statements or wraps them in a transaction. The rows come in twelve blocks of
' four, one block per MasterCode, and each block lists the rates 5, 12, 18 and 28 under SrNo 1 to
' 4. Blocks differ only in how the rate is spread over the CGSTPer, SGSTPer and IGSTPer columns
' and in which account numbers they carry.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class CreateCompDB


    ''' <summary>
    ''' Inserts 48 rows and returns nothing. Every value is a numeric literal, so no quoting or
    ''' parameters are involved and the SQL text is identical on every run. No step checks for rows
    ''' that are already present, so the effect of a repeated call depends on the table's keys and
    ''' on Save_Sql_Access_Table. No exception is caught here, so a failing insert stops the
    ''' remaining ones and leaves the rows already written in place.
    ''' </summary>
    Public Sub InsertDefaultMasterSTPTMultiTax()

        ' SSQL is reassigned before each insert rather than appended to, so each call to
        ' Save_Sql_Access_Table receives exactly one statement.
        Dim SSQL As String
        ' The column list fixes the order of the sixteen values that follow. Every statement
        ' repeats this list in full, so adding or reordering a column means editing all 48
        ' statements. The trailing space keeps the list apart from the VALUES text appended next.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        ' Read against the list, this row is MasterCode 1223, SrNo 1, Taxtype 10, TaxPer 5,
        ' CGSTPer 0, SGSTPer 0, IGSTPer 5, Type 15, SaleAcc 1295, CGSTAcc 0, SGSTAcc 0, IGSTAcc
        ' 1114, CessPer 0, ACessPer 0, CessAcc 1115, AcessAcc 1116. In this whole-rate shape
        ' IGSTPer equals TaxPer and both split columns are zero.
        SSQL = SSQL & "VALUES (1223, 1, 10, 5, 0, 0, 5, 15, 1295, 0, 0, 1114,0,0,1115,1116)"
        ' Every call in this method passes the same second argument of 1.
        Me.Save_Sql_Access_Table(SSQL, 1)

        ' Within a block every account stays the same except SaleAcc, which steps by one per rate
        ' here: 1295, 1296, 1297 and 1298 for 5, 12, 18 and 28.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1223, 2, 10, 12, 0, 0, 12, 15, 1296, 0, 0, 1114,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1223, 3, 10, 18, 0, 0, 18, 15, 1297, 0, 0, 1114,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        ' Taxtype 10 and Type 15 are the same in every row of the method. Only MasterCode, SrNo,
        ' the percentage columns and the account columns vary.
        SSQL = SSQL & "VALUES (1223, 4, 10, 28, 0, 0, 28, 15, 1298, 0, 0, 1114,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)


        ' Block 1222 repeats the rates and SaleAcc values of 1223 but sets IGSTAcc, CessAcc and
        ' AcessAcc to 0, so only SaleAcc carries an account. Blocks 1212, 1201 and 1190 below
        ' follow the same zeroed pattern beside their account-bearing neighbours.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1222, 1, 10, 5, 0, 0, 5, 15, 1295, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1222, 2, 10, 12, 0, 0, 12, 15, 1296, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1222, 3, 10, 18, 0, 0, 18, 15, 1297, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1222, 4, 10, 28, 0, 0, 28, 15, 1298, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        ' Block 1224 is identical to 1223 apart from MasterCode, including the accounts 1114, 1115
        ' and 1116.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1224, 1, 10, 5, 0, 0, 5, 15, 1295, 0, 0, 1114,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1224, 2, 10, 12, 0, 0, 12, 15, 1296, 0, 0, 1114,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1224, 3, 10, 18, 0, 0, 18, 15, 1297, 0, 0, 1114,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1224, 4, 10, 28, 0, 0, 28, 15, 1298, 0, 0, 1114,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)


        ' Block 1213 switches to the split shape. IGSTPer is 0 and TaxPer is divided evenly
        ' between CGSTPer and SGSTPer. SaleAcc moves to the 1299 to 1302 range, and CGSTAcc 1113
        ' and SGSTAcc 1112 are filled in instead of IGSTAcc.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        ' As a worked split, TaxPer 5 gives CGSTPer 2.5 and SGSTPer 2.5, which add back to 5. The
        ' later rows give 6 + 6 = 12, 9 + 9 = 18 and 14 + 14 = 28, so every split row here keeps
        ' that sum equal to TaxPer. The 2.5 sits directly in the SQL text and goes through no
        ' number-to-string conversion, so the decimal point does not vary with locale.
        SSQL = SSQL & "VALUES (1213, 1, 10, 5, 2.5, 2.5, 0, 15, 1299, 1113, 1112, 0,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1213, 2, 10, 12, 6, 6, 0, 15, 1300, 1113, 1112, 0,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1213, 3, 10, 18, 9, 9, 0, 15, 1301, 1113, 1112, 0,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1213, 4, 10, 28, 14, 14, 0, 15, 1302, 1113, 1112, 0,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)


        ' Block 1212 uses the split shape with every account except SaleAcc set to 0, and it
        ' mirrors the rates and SaleAcc numbers of 1213.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1212, 1, 10, 5, 2.5, 2.5, 0, 15, 1299, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1212, 2, 10, 12, 6, 6, 0, 15, 1300, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1212, 3, 10, 18, 9, 9, 0, 15, 1301, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1212, 4, 10, 28, 14, 14, 0, 15, 1302, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)


        ' Block 1202 returns to the whole-rate shape with a second account set: IGSTAcc 1119,
        ' CessAcc 1120 and AcessAcc 1121. Its SaleAcc takes the even numbers 1304, 1306, 1308 and
        ' 1310 for the four rates.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1202, 1, 10, 5, 0, 0, 5, 15, 1304, 0, 0, 1119,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1202, 2, 10, 12, 0, 0, 12, 15, 1306, 0, 0, 1119,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1202, 3, 10, 18, 0, 0, 18, 15, 1308, 0, 0, 1119,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1202, 4, 10, 28, 0, 0, 28, 15, 1310, 0, 0, 1119,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)


        ' Block 1201 keeps the SaleAcc values of 1202 and sets every other account to zero.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1201, 1, 10, 5, 0, 0, 5, 15, 1304, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1201, 2, 10, 12, 0, 0, 12, 15, 1306, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1201, 3, 10, 18, 0, 0, 18, 15, 1308, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1201, 4, 10, 28, 0, 0, 28, 15, 1310, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        ' Block 1203 copies 1202 row for row, differing only in MasterCode.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1203, 1, 10, 5, 0, 0, 5, 15, 1304, 0, 0, 1119,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1203, 2, 10, 12, 0, 0, 12, 15, 1306, 0, 0, 1119,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1203, 3, 10, 18, 0, 0, 18, 15, 1308, 0, 0, 1119,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1203, 4, 10, 28, 0, 0, 28, 15, 1310, 0, 0, 1119,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)


        ' Block 1191 is the split shape paired with the 1117 to 1121 account set: CGSTAcc 1118,
        ' SGSTAcc 1117, CessAcc 1120 and AcessAcc 1121. Its SaleAcc takes the odd numbers 1305 to
        ' 1311, which interleave with the even numbers used by 1201 to 1203.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1191, 1, 10, 5, 2.5, 2.5, 0, 15, 1305, 1118, 1117, 0,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1191, 2, 10, 12, 6, 6, 0, 15, 1307, 1118, 1117, 0,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1191, 3, 10, 18, 9, 9, 0, 15, 1309, 1118, 1117, 0,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1191, 4, 10, 28, 14, 14, 0, 15, 1311, 1118, 1117, 0,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        ' Block 1190 matches the rates and SaleAcc values of 1191, with all other accounts set to
        ' zero.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1190, 1, 10, 5, 2.5, 2.5, 0, 15, 1305, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1190, 2, 10, 12, 6, 6, 0, 15, 1307, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1190, 3, 10, 18, 9, 9, 0, 15, 1309, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1190, 4, 10, 28, 14, 14, 0, 15, 1311, 0, 0, 0,0,0,0,0)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        ' Block 1192 copies 1191, differing only in MasterCode.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1192, 1, 10, 5, 2.5, 2.5, 0, 15, 1305, 1118, 1117, 0,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1192, 2, 10, 12, 6, 6, 0, 15, 1307, 1118, 1117, 0,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1192, 3, 10, 18, 9, 9, 0, 15, 1309, 1118, 1117, 0,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1192, 4, 10, 28, 14, 14, 0, 15, 1311, 1118, 1117, 0,0,0,1120,1121)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        ' Block 1214 copies 1213, differing only in MasterCode, and closes the fourth group of
        ' three blocks.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1214, 1, 10, 5, 2.5, 2.5, 0, 15, 1299, 1113, 1112, 0,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1214, 2, 10, 12, 6, 6, 0, 15, 1300, 1113, 1112, 0,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1214, 3, 10, 18, 9, 9, 0, 15, 1301, 1113, 1112, 0,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)

        ' This is the last insert of the method. Across all 48 rows CessPer and ACessPer stay 0.
        ' CessAcc and AcessAcc are filled only in the blocks that also fill IGSTAcc or the two
        ' split accounts.
        SSQL = " INSERT INTO MasterSTPTMultiTax ([MasterCode],[SrNo],[Taxtype],[TaxPer],[CGSTPer],[SGSTPer],[IGSTPer],[Type],[SaleAcc],[CGSTAcc],[SGSTAcc],[IGSTAcc],[CessPer],[ACessPer],[CessAcc],[AcessAcc]) "
        SSQL = SSQL & "VALUES (1214, 4, 10, 28, 14, 14, 0, 15, 1302, 1113, 1112, 0,0,0,1115,1116)"
        Me.Save_Sql_Access_Table(SSQL, 1)

    End Sub

End Class
