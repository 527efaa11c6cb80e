Partial Public Class CreateCompDB

#Region "Save Sql Access Table"

    ''' <summary>
    ''' Seeds MasterTDSConfig with 90 rows: nine MasterCode groups, 1396 to 1404, each with SNo 1 to
    ''' 10. Across all rows TDSWithoutPAN is 20 and Surcharge is 0; only ThreasHoldLimit and
    ''' TDSWithPAN vary, and only from group to group. StartFYear goes into every VALUES list as is,
    ''' with no quotes or conversion added here. The caller must therefore pass text the database
    ''' already accepts as a literal for the Dated column, and all 90 rows share that one Dated
    ''' value. The method does not check for existing rows, so calling it twice for the same year
    ''' sends the same 90 rows again unless the table's own keys reject them. It has no transaction
    ''' or error handling of its own, so nothing here undoes rows already sent if a later statement
    ''' fails.
    ''' </summary>
    Public Sub InsertDefaultTDS_Config(ByVal StartFYear As String)
        ' Rebuilt in full before every save, so the empty starting value is never what gets sent.
        Dim SqlCmd As String = ""
        'the following inserts go to the MasterTDSConfig table

        'For Contractor
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1396," & StartFYear & ",1,2,15000,5,20,0)" '---1396
        ' Every group maps SNo to PayeeCategory the same way: 1→2, 2→3, 3→0, 4→6, 5→9, 6→1, 7→8,
        ' 8→7, 9→4, 10→10. Category 5 gets no row in any group. Keep this mapping identical when
        ' changing or adding a group, so that an SNo means the same payee category everywhere. The
        ' contractor group, 1396, uses threshold 15000, 5 with a tax ID, 20 without and surcharge
        ' 0.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Within a group the rows differ only in SNo and PayeeCategory. Changing a group's
        ' threshold or rate means changing all ten of its rows, or the categories in that group
        ' will disagree.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1396," & StartFYear & ",2,3,15000,5,20,0)" '----1396
        ' If this second save fails and the failure ends the method, only the SNo 1 row of group
        ' 1396 has reached the table, and nothing in this method removes it before the method is
        ' called again.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Assigning SqlCmd replaces the previous statement text outright. Each save therefore
        ' sends exactly one INSERT with one VALUES list, and nothing from the row before carries
        ' over.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1396," & StartFYear & ",3,0,15000,5,20,0)" '-----1396
        ' Every one of the 90 saves passes 1 as the second argument. A row added to this method
        ' should pass the same value so that it is handled like the rest.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' The eight listed columns match the eight values by position: MasterCode, Dated, SNo,
        ' PayeeCategory, ThreasHoldLimit, TDSWithPAN, TDSWithoutPAN, Surcharge. Adding or moving a
        ' column means changing the same position in all 90 VALUES lists, or the values land in
        ' the wrong columns.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1396," & StartFYear & ",4,6,15000,5,20,0)" '------1396
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Suppose StartFYear holds the text X. This statement then ends in VALUES
        ' (1396,X,5,9,15000,5,20,0), so whatever the caller passes sits in second place, in the
        ' Dated column, between the MasterCode and SNo values.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1396," & StartFYear & ",5,9,15000,5,20,0)" '-------1396
        ' Row 5 of 90. SNo 5 gets PayeeCategory 9, the largest category number below 10 in the
        ' mapping.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' The dashed comment after each statement sits outside the string and never reaches the
        ' SQL. To change the stored MasterCode, edit the number right after "VALUES (" inside the
        ' literal.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1396," & StartFYear & ",6,1,15000,5,20,0)" '--------1396
        ' SNo 6 is stored with PayeeCategory 1. Across the mapping, SNo and category are equal
        ' only for SNo 10, so neither column can stand in for the other when rows are looked up.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' The spaces at the ends of the literals keep "MasterTDSConfig", the column list and the
        ' VALUES keyword apart once the three pieces are joined into one line of SQL.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1396," & StartFYear & ",7,8,15000,5,20,0)" '--------1396
        ' In every group, SNo 7 and SNo 8 trade category numbers, taking 8 and 7. Each row carries
        ' its own SNo, so swapping the order of these two saves would still store the same pair of
        ' rows.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1396," & StartFYear & ",8,7,15000,5,20,0)" '--------1396
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Row 9 of 90. SNo 9 gets PayeeCategory 4, the only category between 3 and 6 that any row
        ' uses.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1396," & StartFYear & ",9,4,15000,5,20,0)" '---------1396
        Save_Sql_Access_Table(SqlCmd, 1)

        ' The tenth and last row of group 1396, and the only SNo whose PayeeCategory is the same
        ' number, 10.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1396," & StartFYear & ",10,10,15000,5,20,0)" '-----------1396
        ' After this save, ten rows have been sent, rows 1 to 10. All of them carry MasterCode
        ' 1396, ThreasHoldLimit 15000 and TDSWithPAN 5. The next block starts SNo again at 1.
        Save_Sql_Access_Table(SqlCmd, 1)

        '--for supplier goods
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1397," & StartFYear & ",1,2,30000,1,20,0)" '----------1397
        ' Group 1397 for goods doubles the contractor threshold to 30000 and stores 1 with a tax
        ' ID, against 20 without.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' SNo restarts at 1 under MasterCode 1397, and every row sent in one call shares the same
        ' Dated value. Within a call, MasterCode and SNo together are what tell the 90 rows apart.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1397," & StartFYear & ",2,3,30000,1,20,0)" '-------------1397
        ' Groups 1397 and 1398 store the same threshold, 30000, and the same SNo-to-category
        ' pairs. Their rows differ only in MasterCode and in TDSWithPAN, which is 1 here and 2
        ' there.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1397," & StartFYear & ",3,0,30000,1,20,0)" '-------------1397
        ' SNo 3 takes PayeeCategory 0, the lowest category number that any row receives.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1397," & StartFYear & ",4,6,30000,1,20,0)" '------------1397
        ' Row 14 of 90. TDSWithPAN 1 and TDSWithoutPAN 20 are 19 apart, the widest gap of any
        ' group except 1399, where the gap is 20.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1397," & StartFYear & ",5,9,30000,1,20,0)" '-------------1397
        ' Row 15 of 90, the fifth of group 1397. SNo 5 is again mapped to PayeeCategory 9.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1397," & StartFYear & ",6,1,30000,1,20,0)" '--------------1397
        ' After this save, group 1397 has six of its ten rows, SNo 1 to 6.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Both operands of + here are String literals, so it joins them exactly as & does on the
        ' other rows. With a non-String operand, + could attempt numeric addition instead of
        ' joining text.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " + _
        "VALUES (1397," & StartFYear & ",7,8,30000,1,20,0)" '-------------1397
        ' + binds more tightly than &. In the statement above, the + first joins the column-list
        ' literal to "VALUES (1397,", and only then are the & pieces applied. The resulting text
        ' matches the rows built with & alone.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1397," & StartFYear & ",8,7,30000,1,20,0)" '---------------1397
        ' SNo 8 with PayeeCategory 7, the reverse of the SNo 7 row just before it.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1397," & StartFYear & ",9,4,30000,1,20,0)" '-------------1397
        Save_Sql_Access_Table(SqlCmd, 1)

        ' SNo 10 closes group 1397 with PayeeCategory 10, as it closes every group.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
       "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
       "VALUES (1397," & StartFYear & ",10,10,30000,1,20,0)" '-----------------1397
        ' Twenty rows have been sent once this returns; rows 11 to 20 belong to group 1397.
        ' ThreasHoldLimit 30000 starts here and recurs in the next three groups, 40 rows in all
        ' with that value.
        Save_Sql_Access_Table(SqlCmd, 1)

        '--for supplier services
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1398," & StartFYear & ",1,2,30000,2,20,0)" '--------------1398
        ' Group 1398 for services keeps the 30000 threshold and stores 2 with a tax ID, 20
        ' without.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Row 22 has the same threshold and PayeeCategory as row 12, the SNo 2 row of group 1397.
        ' Only MasterCode and TDSWithPAN, 2 against 1, separate the two rows.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1398," & StartFYear & ",2,3,30000,2,20,0)" '--------------1398
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Group 1398 stores the same TDSWithPAN value, 2, as group 1404. The two groups differ
        ' only in threshold: 30000 here and 180000 there.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1398," & StartFYear & ",3,0,30000,2,20,0)" '------------1398
        Save_Sql_Access_Table(SqlCmd, 1)

        ' With StartFYear as X, this row reads VALUES (1398,X,4,6,30000,2,20,0).
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1398," & StartFYear & ",4,6,30000,2,20,0)" '--------------1398
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1398," & StartFYear & ",5,9,30000,2,20,0)" '----------1398
        ' Row 25 of 90, SNo 5 with PayeeCategory 9.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1398," & StartFYear & ",6,1,30000,2,20,0)" '-------------1398
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1398," & StartFYear & ",7,8,30000,2,20,0)" '-------------1398
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1398," & StartFYear & ",8,7,30000,2,20,0)" '----------1398
        ' Row 28 of 90, SNo 8 with PayeeCategory 7.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1398," & StartFYear & ",9,4,30000,2,20,0)" '---------1398
        Save_Sql_Access_Table(SqlCmd, 1)

        ' SNo 10 ends group 1398. Once the save below returns, thirty rows have gone out.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
       "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
       "VALUES (1398," & StartFYear & ",10,10,30000,2,20,0)" '---------------1398
        Save_Sql_Access_Table(SqlCmd, 1)


        '---for professional fee
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1399," & StartFYear & ",1,2,30000,0,20,0)" '-------------1399
        ' Group 1399 for professional fees stores 0 in TDSWithPAN for every category, while
        ' TDSWithoutPAN stays 20 and the threshold is 30000.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Row 32 of 90. The 0 in TDSWithPAN for this group is the only zero stored in that column,
        ' so the gap to TDSWithoutPAN is the full 20.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1399," & StartFYear & ",2,3,30000,0,20,0)" '--------------- 1399
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1399," & StartFYear & ",3,0,30000,0,20,0)" '--------------- 1399
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Row 34 of 90, SNo 4 with PayeeCategory 6.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1399," & StartFYear & ",4,6,30000,0,20,0)" '----------- 1399
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1399," & StartFYear & ",5,9,30000,0,20,0)" '--------- 1399
        ' Row 35 of 90. With StartFYear as X, the statement above reads VALUES
        ' (1399,X,5,9,30000,0,20,0).
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1399," & StartFYear & ",6,1,30000,0,20,0)" '-------- 1399
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1399," & StartFYear & ",7,8,30000,0,20,0)" '------- 1399
        ' Row 37 of 90, SNo 7 with PayeeCategory 8.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1399," & StartFYear & ",8,7,30000,0,20,0)" '--------- 1399
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1399," & StartFYear & ",9,4,30000,0,20,0)" '----------- 1399
        Save_Sql_Access_Table(SqlCmd, 1)

        ' SNo 10 ends group 1399, which is row 40 of 90.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
       "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
       "VALUES (1399," & StartFYear & ",10,10,30000,0,20,0)" '----------- 1399
        ' Forty rows have been sent once this returns, covering groups 1396 to 1399.
        Save_Sql_Access_Table(SqlCmd, 1)


        'travelling exp, fuel, repair issues
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1400," & StartFYear & ",1,2,30000,10,20,0)" '-------------- 1400
        ' Groups 1400, 1401 and 1402 all store 10 with a tax ID and 20 without. They differ only
        ' in threshold: 30000 here, 10000 for 1401 and 5000 for 1402.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Row 42 of 90. Group 1400 is the last of the four groups that use threshold 30000, and
        ' the first of the four groups, up to 1403, that store TDSWithPAN 10.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1400," & StartFYear & ",2,3,30000,10,20,0)" '------------ 1400
        Save_Sql_Access_Table(SqlCmd, 1)

        ' With StartFYear as X, this row reads VALUES (1400,X,3,0,30000,10,20,0).
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1400," & StartFYear & ",3,0,30000,10,20,0)" '-------------- 1400
        Save_Sql_Access_Table(SqlCmd, 1)

        ' 10 is the largest value stored in TDSWithPAN, half of the 20 stored in TDSWithoutPAN.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1400," & StartFYear & ",4,6,30000,10,20,0)" '------------ 1400
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1400," & StartFYear & ",5,9,30000,10,20,0)" '---------- 1400
        ' Row 45 of 90, the halfway point: groups 1396 to 1399 and half of group 1400 have been
        ' sent.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1400," & StartFYear & ",6,1,30000,10,20,0)" '----------- 1400
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1400," & StartFYear & ",7,8,30000,10,20,0)" '---------- 1400
        ' Row 47 of 90, SNo 7 with PayeeCategory 8.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1400," & StartFYear & ",8,7,30000,10,20,0)" '---------- 1400
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1400," & StartFYear & ",9,4,30000,10,20,0)" '------------ 1400
        ' Row 49 of 90, SNo 9 with PayeeCategory 4.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
       "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
       "VALUES (1400," & StartFYear & ",10,10,30000,10,20,0)" '-------------- 1400
        ' Fifty rows have been sent once this returns; rows 41 to 50 belong to group 1400.
        Save_Sql_Access_Table(SqlCmd, 1)

        'slg, reg, lic issues
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1401," & StartFYear & ",1,2,10000,10,20,0)" '----------- 1401
        ' Group 1401 lowers the threshold to 10000, a third of group 1400's 30000, with the same
        ' 10 and 20 values.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Row 52 of 90. Only ThreasHoldLimit separates this group's rows from group 1400's rows:
        ' 10000 against 30000.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1401," & StartFYear & ",2,3,10000,10,20,0)" '------------- 1401
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1401," & StartFYear & ",3,0,10000,10,20,0)" '---------- 1401
        Save_Sql_Access_Table(SqlCmd, 1)

        ' With StartFYear as X, this row reads VALUES (1401,X,4,6,10000,10,20,0).
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1401," & StartFYear & ",4,6,10000,10,20,0)" '------------ 1401
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1401," & StartFYear & ",5,9,10000,10,20,0)" '---------- 1401
        ' Row 55 of 90, SNo 5 with PayeeCategory 9.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1401," & StartFYear & ",6,1,10000,10,20,0)" '----------- 1401
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1401," & StartFYear & ",7,8,10000,10,20,0)" '---------- 1401
        ' Row 57 of 90, SNo 7 with PayeeCategory 8.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1401," & StartFYear & ",8,7,10000,10,20,0)" '---------- 1401
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1401," & StartFYear & ",9,4,10000,10,20,0)" '------------- 1401
        Save_Sql_Access_Table(SqlCmd, 1)

        ' SNo 10 closes group 1401.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
       "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
       "VALUES (1401," & StartFYear & ",10,10,10000,10,20,0)" '-------------- 1401
        ' Sixty rows have been sent once this returns.
        Save_Sql_Access_Table(SqlCmd, 1)

        'day wagers
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1402," & StartFYear & ",1,2,5000,10,20,0)" '-------------- 1402
        ' Group 1402 for day wagers has the lowest threshold of all nine groups, 5000, a third of
        ' the contractor group's 15000.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Row 62 of 90. Group 1402 uses 5000, half of group 1401's 10000. Its TDSWithPAN and
        ' TDSWithoutPAN values match those of groups 1400 and 1401.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1402," & StartFYear & ",2,3,5000,10,20,0)" '-------------- 1402
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1402," & StartFYear & ",3,0,5000,10,20,0)" '--------------- 1402
        Save_Sql_Access_Table(SqlCmd, 1)

        ' With StartFYear as X, this row reads VALUES (1402,X,4,6,5000,10,20,0).
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1402," & StartFYear & ",4,6,5000,10,20,0)" '---------------1402
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1402," & StartFYear & ",5,9,5000,10,20,0)" '--------------1402
        ' Row 65 of 90, SNo 5 with PayeeCategory 9.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1402," & StartFYear & ",6,1,5000,10,20,0)" '---------------1402
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1402," & StartFYear & ",7,8,5000,10,20,0)" '------------- 1402
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1402," & StartFYear & ",8,7,5000,10,20,0)" '----------- 1402
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1402," & StartFYear & ",9,4,5000,10,20,0)" '-----------1402
        Save_Sql_Access_Table(SqlCmd, 1)

        ' SNo 10 ends group 1402. Across groups 1400, 1401 and 1402 the threshold steps from 30000
        ' to 10000 to 5000, while TDSWithPAN and TDSWithoutPAN stay at 10 and 20.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
       "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
       "VALUES (1402," & StartFYear & ",10,10,5000,10,20,0)" '----------------- 1402
        ' Seventy rows have been sent once this returns.
        Save_Sql_Access_Table(SqlCmd, 1)


        'other transportation
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1403," & StartFYear & ",1,2,180000,10,20,0)" '----------- 1403
        ' Groups 1403 and 1404 both use threshold 180000, twelve times the contractor group's
        ' 15000. They differ only in the with-tax-ID value: 10 here and 2 for 1404.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Row 72 of 90. 180000 is the largest ThreasHoldLimit in the method, 36 times group 1402's
        ' 5000.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1403," & StartFYear & ",2,3,180000,10,20,0)" '-------------- 1403
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1403," & StartFYear & ",3,0,180000,10,20,0)" '--------------- 1403
        Save_Sql_Access_Table(SqlCmd, 1)

        ' With StartFYear as X, this row reads VALUES (1403,X,4,6,180000,10,20,0).
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1403," & StartFYear & ",4,6,180000,10,20,0)" '----------- 1403
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1403," & StartFYear & ",5,9,180000,10,20,0)" '-------------- 1403
        ' Row 75 of 90, SNo 5 with PayeeCategory 9.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1403," & StartFYear & ",6,1,180000,10,20,0)" '------------- 1403
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1403," & StartFYear & ",7,8,180000,10,20,0)" '-------------- 1403
        ' Row 77 of 90, SNo 7 with PayeeCategory 8.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1403," & StartFYear & ",8,7,180000,10,20,0)" '-------------- 1403
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1403," & StartFYear & ",9,4,180000,10,20,0)" '--------------- 1403
        Save_Sql_Access_Table(SqlCmd, 1)

        ' SNo 10 closes group 1403, the last group that stores TDSWithPAN 10.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
       "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
       "VALUES (1403," & StartFYear & ",10,10,180000,10,20,0)" '------------- 1403
        ' Eighty rows have been sent once this returns.
        Save_Sql_Access_Table(SqlCmd, 1)

        'freight on sales -- SALES TAX
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1404," & StartFYear & ",1,2,180000,2,20,0)" '----------- 1404
        ' Group 1404 is the last group: threshold 180000, 2 with a tax ID, 20 without. A group
        ' added after it needs its own ten rows, SNo 1 to 10, in the same PayeeCategory order as
        ' every other group.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' Row 82 of 90. Group 1404 keeps group 1403's threshold of 180000 and lowers TDSWithPAN
        ' from 10 to 2.
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1404," & StartFYear & ",2,3,180000,2,20,0)" '------------ 1404
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1404," & StartFYear & ",3,0,180000,2,20,0)" '----------- 1404
        Save_Sql_Access_Table(SqlCmd, 1)

        ' With StartFYear as X, this row reads VALUES (1404,X,4,6,180000,2,20,0).
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1404," & StartFYear & ",4,6,180000,2,20,0)" '--------------1404
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1404," & StartFYear & ",5,9,180000,2,20,0)" '-------------1404
        ' Row 85 of 90, SNo 5 with PayeeCategory 9.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1404," & StartFYear & ",6,1,180000,2,20,0)" '------------- 1404
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1404," & StartFYear & ",7,8,180000,2,20,0)" '------------- 1404
        ' Row 87 of 90, SNo 7 with PayeeCategory 8.
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1404," & StartFYear & ",8,7,180000,2,20,0)" '----------- 1404
        Save_Sql_Access_Table(SqlCmd, 1)

        SqlCmd = " INSERT INTO MasterTDSConfig " & _
        "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
        "VALUES (1404," & StartFYear & ",9,4,180000,2,20,0)" '-------------1404
        ' Row 89 of 90, the second-to-last save, SNo 9 with PayeeCategory 4.
        Save_Sql_Access_Table(SqlCmd, 1)

        ' SNo 10 of group 1404 is row 90. With StartFYear as X, its VALUES list is
        ' (1404,X,10,10,180000,2,20,0).
        SqlCmd = " INSERT INTO MasterTDSConfig " & _
       "  ([MasterCode],[Dated],[SNo],[PayeeCategory],[ThreasHoldLimit],[TDSWithPAN],[TDSWithoutPAN],[Surcharge]) " & _
       "VALUES (1404," & StartFYear & ",10,10,180000,2,20,0)" '--------------------- 1404
        ' Last of the 90 saves. The table holds the full default set only after this call; any
        ' code reading MasterTDSConfig for the new company should run after this method returns.
        Save_Sql_Access_Table(SqlCmd, 1)

    End Sub


#End Region


End Class
