Partial Public Class CreateCompDB


#Region "Master Insert"


#Region "MySql&Access"


    ''' <summary>
    ''' Seeds the side-panel entries for ten voucher series codes, ten rows each, one hundred rows
    ''' in all. Every Code gets the same three groups keyed by SideWayType: 0 for the previous bill,
    ''' 1 for the party, 2 for the item. Between series, only the last two rows of group 2 differ,
    ''' naming either purchase or sale rates. Nothing here checks for rows already present, so
    ''' calling it on a database that already holds these entries sends the same inserts again.
    ''' </summary>
    Public Sub InsertDefaultMaster_SeriesSideWays()
        ' Each statement is a fixed literal with nothing concatenated into it. A Particular or
        ' Caption containing a single quote would need that quote doubled to keep the SQL valid.
        Dim AccSqlQ As String = ""
        ' Srno restarts at 1 in every SideWayType of every Code, so Code, SideWayType and Srno
        ' together pick out one row. A new entry takes the next free Srno of its own group, for
        ' example 5 for the previous-bill group of 251 or 3 for its party group.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (251,0, 1,'Voucher_No_Prev','Last Bill No')"
        ' Each row is sent as its own statement, and this method opens no transaction around the
        ' calls.
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' This is Srno 2 of the previous-bill group. AccSqlQ is overwritten before every call, so
        ' each Save_Sql_Access_Table call receives exactly one INSERT and carries no text from the
        ' statement before it.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (251,0, 2,'Voucher_Date_Prev','Last Bill Date')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' The Particular values in group 0 all end in _Prev, while their Captions read "Last Bill
        ' ...". The two columns are separate literals, so editing a Caption here leaves the
        ' Particular on the same row unchanged.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (251,0, 3,'Voucher_Party_Name_Prev','Last Bill Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' Srno 4 closes the previous-bill group of 251. A fifth entry for this group would be
        ' (251,0,5,...). No block copies rows from another, so that entry would have to be written
        ' into every series block that should show it.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (251,0, 4,'Amount_Grand_Total_Prev','Last Bill Amount')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' The party group has two rows, so its Srno runs 1 to 2, while the previous-bill and item
        ' groups run 1 to 4.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (251,1, 1,'Current_Balance','Party Balance')"
        ' Within one Code every Particular occurs once across the ten rows. Particular alone
        ' repeats in all ten series, but Code plus Particular picks out a single seeded row.
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (251,1, 2,'Ageing','Party Bills Ageing')"
        ' Ageing is the last party row, at Srno 2. A third party entry for 251 would take Srno 3
        ' of SideWayType 1 and leave the numbering of groups 0 and 2 untouched.
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' The two stock rows open the item group and are the same for every series. Only Srno 3
        ' and 4 depend on whether the series uses purchase or sale rates.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (251,2, 1,'Current_Stock_All_MC','Stock (All MC)')"
        ' Both stock rows use the same Particular and Caption in every block. The item group gets
        ' forty rows over the whole method, ten blocks times four, and twenty of them are these
        ' stock rows.
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' In every block Srno 1 goes to the all-MC stock row and Srno 2 to the voucher-MC row. The
        ' two rows differ only in the _All_MC or _Vch_MC suffix of the Particular and in their
        ' Caption.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (251,2, 2,'Current_Stock_Vch_MC','Stock (Vch. MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' Series 251 takes the purchase-rate pair, as do 259, 270, 262 and 253. Series 252, 258,
        ' 269, 261 and 260 take the sale-rate pair instead. Moving a code from one list to the
        ' other changes only these two rows of its block.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (251,2, 3,'Last_Purchase_Rate_Same_Party','Last Purchase Price Same Party')"
        ' Srno 3 is the same-party purchase row. Its Caption says "Price" and the Srno 4 Caption
        ' says "Rate Billed". The sale blocks swap the word Purchase for Sale in both Particulars,
        ' so Last_Purchase_Rate becomes Last_Sale_Rate.
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (251,2, 4,'Last_Purchase_Rate','Last Purchase Rate Billed')"
        ' This is the tenth and last statement for 251, so the block spans statements 1 to 10. At
        ' ten per block, 252 runs 11 to 20 and 253, the final block, runs 91 to 100.
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' Series 252 repeats the layout of 251 except for the rate rows at Srno 3 and 4, which
        ' name sale rates.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (252,0, 1,'Voucher_No_Prev','Last Bill No')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (252,0, 2,'Voucher_Date_Prev','Last Bill Date')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (252,0, 3,'Voucher_Party_Name_Prev','Last Bill Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' As in 251, Amount_Grand_Total_Prev holds Srno 4, so every series keeps its previous-bill
        ' group at four rows, forty rows across the method.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (252,0, 4,'Amount_Grand_Total_Prev','Last Bill Amount')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' The party rows are identical in all ten blocks apart from Code, twenty rows in all.
        ' Changing one of their Captions keeps the series uniform only if the same edit is made in
        ' all ten blocks.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (252,1, 1,'Current_Balance','Party Balance')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (252,1, 2,'Ageing','Party Bills Ageing')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' The stock rows at Srno 1 and 2 match 251 exactly, so only Srno 3 and 4 of group 2 tell a
        ' sale block from a purchase block.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (252,2, 1,'Current_Stock_All_MC','Stock (All MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (252,2, 2,'Current_Stock_Vch_MC','Stock (Vch. MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' The sale-rate pair keeps the order of the purchase pair: same-party price at Srno 3,
        ' last billed rate at Srno 4.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (252,2, 3,'Last_Sale_Rate_Same_Party','Last Sale Price Same Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' This is the twentieth statement and closes series 252. The next block starts again at
        ' SideWayType 0, Srno 1.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (252,2, 4,'Last_Sale_Rate','Last Sale Rate Billed')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' Series 258 uses the same layout as 252, with sale rates.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (258,0, 1,'Voucher_No_Prev','Last Bill No')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (258,0, 2,'Voucher_Date_Prev','Last Bill Date')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (258,0, 3,'Voucher_Party_Name_Prev','Last Bill Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (258,0, 4,'Amount_Grand_Total_Prev','Last Bill Amount')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (258,1, 1,'Current_Balance','Party Balance')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' Ageing again takes Srno 2 of SideWayType 1 for 258. This keeps the party group at two
        ' rows, the same as every other series.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (258,1, 2,'Ageing','Party Bills Ageing')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (258,2, 1,'Current_Stock_All_MC','Stock (All MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (258,2, 2,'Current_Stock_Vch_MC','Stock (Vch. MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' 258 carries the sale pair. Across the first three blocks the item-group rate rows
        ' therefore run purchase, sale, sale.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (258,2, 3,'Last_Sale_Rate_Same_Party','Last Sale Price Same Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (258,2, 4,'Last_Sale_Rate','Last Sale Rate Billed')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' Series 259 uses the same layout as 251, with purchase rates.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (259,0, 1,'Voucher_No_Prev','Last Bill No')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (259,0, 2,'Voucher_Date_Prev','Last Bill Date')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (259,0, 3,'Voucher_Party_Name_Prev','Last Bill Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (259,0, 4,'Amount_Grand_Total_Prev','Last Bill Amount')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' The party group for 259 matches 251 apart from Code. Only SideWayType 1 rows carry the
        ' Current_Balance and Ageing Particulars.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (259,1, 1,'Current_Balance','Party Balance')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (259,1, 2,'Ageing','Party Bills Ageing')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (259,2, 1,'Current_Stock_All_MC','Stock (All MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (259,2, 2,'Current_Stock_Vch_MC','Stock (Vch. MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' The Particulars here are the same as those of 251 at Srno 3 and 4. Rows with the same
        ' Particular in different series therefore differ only by Code.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (259,2, 3,'Last_Purchase_Rate_Same_Party','Last Purchase Price Same Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (259,2, 4,'Last_Purchase_Rate','Last Purchase Rate Billed')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' Series 269 uses the same layout as 252, with sale rates.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (269,0, 1,'Voucher_No_Prev','Last Bill No')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (269,0, 2,'Voucher_Date_Prev','Last Bill Date')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (269,0, 3,'Voucher_Party_Name_Prev','Last Bill Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (269,0, 4,'Amount_Grand_Total_Prev','Last Bill Amount')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (269,1, 1,'Current_Balance','Party Balance')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (269,1, 2,'Ageing','Party Bills Ageing')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (269,2, 1,'Current_Stock_All_MC','Stock (All MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (269,2, 2,'Current_Stock_Vch_MC','Stock (Vch. MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' 269 takes the sale pair. After five blocks there are two purchase-rate blocks (251, 259)
        ' and three sale-rate blocks (252, 258, 269).
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (269,2, 3,'Last_Sale_Rate_Same_Party','Last Sale Price Same Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (269,2, 4,'Last_Sale_Rate','Last Sale Rate Billed')"
        Save_Sql_Access_Table(AccSqlQ, 1)




        ' The blocks are not in numeric Code order, for example 261 comes before 260. Every row
        ' carries its own Code, so reordering whole blocks does not change which series a row
        ' belongs to.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (261,0, 1,'Voucher_No_Prev','Last Bill No')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (261,0, 2,'Voucher_Date_Prev','Last Bill Date')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (261,0, 3,'Voucher_Party_Name_Prev','Last Bill Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (261,0, 4,'Amount_Grand_Total_Prev','Last Bill Amount')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' Party rows for 261 follow the same two-row layout. Srno restarts at 1 here even though
        ' group 0 of the same Code has just used 1 to 4.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (261,1, 1,'Current_Balance','Party Balance')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (261,1, 2,'Ageing','Party Bills Ageing')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (261,2, 1,'Current_Stock_All_MC','Stock (All MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (261,2, 2,'Current_Stock_Vch_MC','Stock (Vch. MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' 261 carries the sale pair, which makes it the fourth sale-rate block.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (261,2, 3,'Last_Sale_Rate_Same_Party','Last Sale Price Same Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (261,2, 4,'Last_Sale_Rate','Last Sale Rate Billed')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' Series 260 uses the same layout as 252, with sale rates.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (260,0, 1,'Voucher_No_Prev','Last Bill No')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (260,0, 2,'Voucher_Date_Prev','Last Bill Date')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (260,0, 3,'Voucher_Party_Name_Prev','Last Bill Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (260,0, 4,'Amount_Grand_Total_Prev','Last Bill Amount')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (260,1, 1,'Current_Balance','Party Balance')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (260,1, 2,'Ageing','Party Bills Ageing')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (260,2, 1,'Current_Stock_All_MC','Stock (All MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (260,2, 2,'Current_Stock_Vch_MC','Stock (Vch. MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' With this pair the sale-rate series are complete: 252, 258, 269, 261 and 260, ten
        ' sale-rate rows in all.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (260,2, 3,'Last_Sale_Rate_Same_Party','Last Sale Price Same Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (260,2, 4,'Last_Sale_Rate','Last Sale Rate Billed')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' Series 270 uses the same layout as 251, with purchase rates.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (270,0, 1,'Voucher_No_Prev','Last Bill No')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (270,0, 2,'Voucher_Date_Prev','Last Bill Date')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (270,0, 3,'Voucher_Party_Name_Prev','Last Bill Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (270,0, 4,'Amount_Grand_Total_Prev','Last Bill Amount')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (270,1, 1,'Current_Balance','Party Balance')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (270,1, 2,'Ageing','Party Bills Ageing')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (270,2, 1,'Current_Stock_All_MC','Stock (All MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (270,2, 2,'Current_Stock_Vch_MC','Stock (Vch. MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' 270 carries the purchase pair, which makes it the third purchase-rate block after 251
        ' and 259.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (270,2, 3,'Last_Purchase_Rate_Same_Party','Last Purchase Price Same Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (270,2, 4,'Last_Purchase_Rate','Last Purchase Rate Billed')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' Series 262 uses the same layout as 251, with purchase rates.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (262,0, 1,'Voucher_No_Prev','Last Bill No')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (262,0, 2,'Voucher_Date_Prev','Last Bill Date')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (262,0, 3,'Voucher_Party_Name_Prev','Last Bill Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (262,0, 4,'Amount_Grand_Total_Prev','Last Bill Amount')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (262,1, 1,'Current_Balance','Party Balance')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (262,1, 2,'Ageing','Party Bills Ageing')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (262,2, 1,'Current_Stock_All_MC','Stock (All MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (262,2, 2,'Current_Stock_Vch_MC','Stock (Vch. MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' 262 carries the fourth purchase pair. One purchase-rate series, 253, remains.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (262,2, 3,'Last_Purchase_Rate_Same_Party','Last Purchase Price Same Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (262,2, 4,'Last_Purchase_Rate','Last Purchase Rate Billed')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        ' Series 253 uses the same layout as 251, with purchase rates. A new series added after it
        ' needs all ten rows, with Srno numbered per group as above.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (253,0, 1,'Voucher_No_Prev','Last Bill No')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (253,0, 2,'Voucher_Date_Prev','Last Bill Date')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (253,0, 3,'Voucher_Party_Name_Prev','Last Bill Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (253,0, 4,'Amount_Grand_Total_Prev','Last Bill Amount')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (253,1, 1,'Current_Balance','Party Balance')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (253,1, 2,'Ageing','Party Bills Ageing')"
        Save_Sql_Access_Table(AccSqlQ, 1)

        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (253,2, 1,'Current_Stock_All_MC','Stock (All MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (253,2, 2,'Current_Stock_Vch_MC','Stock (Vch. MC)')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' This completes the fifth purchase pair, so the purchase-rate and sale-rate series split
        ' five and five, each with ten rate rows.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (253,2, 3,'Last_Purchase_Rate_Same_Party','Last Purchase Price Same Party')"
        Save_Sql_Access_Table(AccSqlQ, 1)
        ' This is the hundredth and final statement. The method then returns without inspecting
        ' anything from the calls, so any report of a failed insert comes only from within
        ' Save_Sql_Access_Table itself.
        AccSqlQ = " INSERT INTO SeriesSideWays ([Code],[SideWayType],[Srno],[Particular],[Caption]) VALUES (253,2, 4,'Last_Purchase_Rate','Last Purchase Rate Billed')"
        Save_Sql_Access_Table(AccSqlQ, 1)

    End Sub


#End Region
#End Region

End Class
