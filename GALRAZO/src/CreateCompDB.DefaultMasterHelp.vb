Partial Public Class CreateCompDB


    ''' <summary>
    ''' Seeds the MasterHelp table of a new company database with fixed default rows, one INSERT per
    ''' row. Every value is a literal written into this method, so no caller input reaches the SQL
    ''' text. Each Mastercode value appears in exactly one row here, so a unique key on Mastercode
    ''' would not reject any of them.
    ''' </summary>
    Public Sub InsertDefaultMasterHelp()
        ' MySqlStr is the only local variable, and every statement reuses it. Each later
        ' assignment replaces the whole text instead of adding to it, so at each call it holds
        ' exactly one INSERT. The empty starting value is overwritten before the first call and
        ' never reaches the database.
        Dim MySqlStr As String = ""
        ' The eight listed columns must stay in the same order as the values. For example,
        ' values(1,2,'-1,111,...,-10',0,'','-1,-10',0,'') gives Mastercode 1, Mastertype 2, the
        ' MC1 text, BlockMaster 0, empty BlockNotes, BlockVchType '-1,-10', DeactivateMaster 0 and
        ' empty DeactivateNotes. Every row in this method uses those same last five values.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                  "values(1,2,'-1,111,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' Each statement runs as its own call. This method has no Try block, so an exception from
        ' this call goes straight to the caller and none of the later rows are attempted. Nothing
        ' here removes the rows that were already inserted.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' MC1 holds the whole list as one comma-separated text value, not as separate rows. In
        ' every row of this method the list starts with -1 and ends with -10. Any entry that is
        ' added must go between those two.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                  "values(2,2,'-1,108,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' Every call in this method passes MySqlStr with the same literal second argument, 1. What
        ' that argument selects is decided inside Save_Sql_Access_Table. No shared constant holds
        ' it, so if it ever has to differ, each call must be edited by hand.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' Rows 1 to 5 are the only Mastertype 2 rows with small Mastercodes. Their second entries
        ' are 111, 108, 115, 123 and 122 in turn. Of these, only 108 matches no Mastertype 1
        ' Mastercode seeded later in this method.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
              "values(3,2,'-1,115,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' The & _ continuation joins the column list and the values clause with nothing between
        ' them. The space after the column list's closing parenthesis is what separates the two
        ' parts. Any edit that splits the text at a different point must keep the joined words
        ' apart.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(4,2,'-1,123,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' Mastercode 4 lists 123, and 123 is also a Mastertype 1 row whose own list is -1,109,-10.
        ' The number 4 comes back later as the leading entry of Mastertype 13 rows, and in the
        ' 3,4,5 lists of rows 401 and 201.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
            "values(5,2,'-1,122,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' Mastercode 5 lists 122. The number 5 comes back as the leading entry of several
        ' Mastertype 14 rows, and as the last of 3,4,5 in rows 401 and 201. If this row's
        ' Mastercode were changed, those entries would match no row.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' The run from Mastercode 1079 upward keeps the Mastertype 2 layout. In this layout the
        ' second entry changes and the group 1284,1048,1000 appears twice before -10. To change
        ' that group for a row, both copies have to be edited.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1079,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' 1079 to 1082 have identical statements apart from the Mastercode. Nothing here builds
        ' rows in a loop, so a change meant for a whole run has to be repeated in each statement
        ' of that run.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' The four numeric columns are written bare, while MC1, BlockNotes, BlockVchType and
        ' DeactivateNotes are in single quotes. A text value that itself holds a single quote
        ' would need that quote doubled inside the literal, or the SQL string would end early.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(1080,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' Square brackets quote each column name. The full column list is written out again in
        ' every statement, so renaming or adding a column means editing every statement in this
        ' method, with the matching value put in the same position.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1081,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' Between 5 and 1079, the only Mastercodes seeded by this method are 111 to 129, 201, 401
        ' and 403. Any new code in that range has to avoid these.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1082,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' 1082 ends the first block of four rows that use 125. 1083 then breaks it with 117, and
        ' 1084 changes to 104.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1083 uses 117 as its second entry, where its neighbours use 125. 117 is also the
        ' Mastercode of a Mastertype 1 row inserted further down.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1083,2,'-1,117,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' 1083 is the only row in this method whose second entry is 117. No other row lists 1083
        ' inside its MC1.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1084, 1087, 1093, 1096 and 1099 all use 104 as the second entry. No row in this method
        ' has Mastercode 104.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1084,2,'-1,104,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' Apart from the exceptions named in the nearby comments, each row from 1079 to 1111 uses
        ' 125 as its second entry. The run has 33 rows and 9 exceptions, so 33 - 9 = 24 rows here
        ' carry 125.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1085,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' 1085 and 1086 return to 125. Their text matches 1079's except for the Mastercode, so
        ' comparing whole statements is the quickest way to find which rows in this run differ.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1086,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1087,2,'-1,104,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1088,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1089,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' Nothing in this method checks the form of an MC1 list before it is sent. A missing comma
        ' or a stray space is passed on exactly as written in the literal.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1090,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1091 uses 113 as its second entry, which is also a Mastertype 1 Mastercode seeded below.
        ' If that Mastertype 1 row's code is changed, this number no longer matches it.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1091,2,'-1,113,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' Before a row is added anywhere in this method, its Mastercode should be checked against
        ' every statement, including the later groups with other Mastertypes. No code here looks
        ' for a repeat before inserting.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
         "values(1092,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' Mastertype 9 row 1160 lists 1092 twice, before and after 1134. If this row were
        ' renumbered, both of those entries would match nothing.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(1093,2,'-1,104,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' The five rows that use 104 are not evenly spaced. From 1084 the gaps are 3, 6, 3 and 3,
        ' so a row's place in the run does not tell whether it uses 104.
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(1094,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(1095,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(1096,2,'-1,104,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(1097,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(1098,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(1099,2,'-1,104,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(1100,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1101,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1102 is listed twice in each of the Mastertype 9 rows 1158 and 1159, once before 1134
        ' and once after it.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1102,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1103,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1104 uses 119 as its second entry, and 1110 uses 127. Both numbers are Mastertype 1
        ' Mastercodes inserted later in this method.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1104,2,'-1,119,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' The Mastertype 1 rows seeded with these codes hold different inner entries. 119 holds
        ' 103 and 127 holds 109. 125, which the neighbouring rows use, also holds 109.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1105,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1106,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1107,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1108,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1109,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1110,2,'-1,127,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' 1110 is also the first of the four numbers that close every Mastertype 13 list further
        ' down. So besides having its own row, this code appears in 21 other lists.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1111,2,'-1,125,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' 1111 is the last short-layout row in this run. It also opens the four-number tail
        ' 1111,1113,1112,1114 that ends every Mastertype 14 list.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' From 1112, most rows switch to a longer list. In it, 1048 appears twice in each half,
        ' and 1386 sits just before -10. With this layout, 1112 has fourteen entries, against
        ' eleven for 1111.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1112,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        ' The 1112 list counts as -1 and 118, then 1284,1048,1048,1000 twice, then 1386 and -10.
        ' That makes 2 + 8 + 2 = 12 entries, while the short layout of 1111 has 2 + 6 + 1 = 9.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1113,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        ' 1113 appears in Mastertype 9 row 1162 and in every Mastertype 14 tail, where it is
        ' written before 1112. 1112 appears in Mastertype 9 row 1163.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1114 keeps the shorter layout with no repeated 1048 and no 1386, although the rows on
        ' either side use the longer one. 1119 is the same.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1114,2,'-1,118,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' From 1112 to 1126, the second entry is 118 in every row, whichever layout the row uses.
        ' So when a row in this run is edited, its layout and its second entry have to be checked
        ' separately.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1115,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        ' 1115 is listed by Mastertype 9 row 1165, paired with 1120.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1116,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        ' 1116 is listed by Mastertype 9 row 1167, where it comes last, after 1121 and 1134.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1117,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        ' 1117 is listed by Mastertype 9 rows 1163 and 1169. It is also the third tail number in
        ' each Mastertype 13 row.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1118,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        ' 1118 is listed by Mastertype 9 rows 1162 and 1168. It is also the second tail number in
        ' each Mastertype 13 row.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1119 follows the short layout, the same as 1114. The rows from 1120 to 1126 return to
        ' the longer layout that ends in 1386.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
              "values(1119,2,'-1,118,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' 1119 is listed by Mastertype 9 rows 1164, 1166 and 1170, and it is the last tail number
        ' in each Mastertype 13 row. 1114 and 1119 both use the short layout, and other rows list
        ' both of them.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
              "values(1120,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        ' 1120 is listed by Mastertype 9 rows 1165 and 1171.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
              "values(1121,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        ' 1121 is listed by Mastertype 9 rows 1167 and 1172.
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
              "values(1122,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        ' Of the rows that use 118, 1122 to 1126 are not listed inside any other row's MC1 in this
        ' method.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
              "values(1123,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
              "values(1124,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
              "values(1125,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(1126,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        ' From 1127 to 1135, the second entry is 102 instead of 118. Only 1127 and 1129 use the
        ' longer layout that ends in 1386. The other rows in this run use the short layout.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
            "values(1127,2,'-1,102,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        ' In this run, 102 fills the second place in both layouts, so the second entry alone does
        ' not show which layout a row has. Look for 1386 before -10 instead.
        Save_Sql_Access_Table(MySqlStr, 1)


        ' 102 is not the Mastercode of any row in this method. It does appear as the single inner
        ' MC1 entry of several Mastertype 1 rows further down.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1128,2,'-1,102,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' 1128 and 1130 to 1135 share identical MC1 text, the short layout with 102. Only the
        ' Mastercode tells these seven statements apart.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1129,2,'-1,102,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1130,2,'-1,102,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1131,2,'-1,102,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1132,2,'-1,102,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1133,2,'-1,102,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1134,2,'-1,102,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' 1134 is the number the Mastertype 9 rows list most often: ten of their fifteen lists
        ' include it. If this row were renumbered, each of those ten entries would match no row.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1135,2,'-1,102,1284,1048,1000,1284,1048,1000,-10',0,'','-1,-10',0,'')"
        ' 1135 closes the run that uses 102. The next row, 1136, returns to 118 and adds one entry
        ' after 1386.
        Save_Sql_Access_Table(MySqlStr, 1)


        ' In rows 1136 to 1144, one extra entry follows 1386, and it equals the Mastercode plus
        ' 260. For example, 1136 + 260 = 1396, 1140 + 260 = 1400, and 1144 + 260 = 1404. A new row
        ' added to this run would keep that step only if its entry is worked out the same way.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1136,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,1396,-10',0,'','-1,-10',0,'')"
        ' The 1136 list has -1 and 118, eight half entries, then 1386, 1396 and -10, for 13
        ' entries. Each later row in this run has the same length. Only the entry before -10
        ' changes, going up by one each time the Mastercode does.
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1137,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,1397,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1138,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,1398,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1139,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,1399,-10',0,'','-1,-10',0,'')"
        ' As a check, 1139 + 260 = 1399, which matches the entry before -10. If a Mastercode here
        ' were changed without changing that entry too, the row would break the step.
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1140,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,1400,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1141,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,1401,-10',0,'','-1,-10',0,'')"
        ' 1141 + 260 = 1401. None of 1396 to 1404 is a Mastercode seeded by this method, since the
        ' highest code seeded here is 1395.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1142,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,1402,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1143,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,1403,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1144,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,1404,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1145 ends with 1386 and has no extra entry after it. 1146 has neither 1386 nor an extra
        ' entry. 1147 and 1148 return to ending in 1386.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1145,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        ' 1145, 1147 and 1148 have identical MC1 text: the long layout ending in 1386. Only the
        ' Mastercode tells their statements apart.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1146,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,-10',0,'','-1,-10',0,'')"
        ' 1146's list has 2 + 8 + 1 = 11 entries, with doubled 1048 halves but no 1386. No other
        ' row in this method uses this form.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1147,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1148,2,'-1,118,1284,1048,1048,1000,1284,1048,1048,1000,1386,-10',0,'','-1,-10',0,'')"
        ' 1148 ends the run that starts at 1079. The next Mastertype 2 code is 1295. The codes
        ' from 1149 to 1294 that are seeded here belong to other Mastertypes: 1155 to 1172 and
        ' 1183 to 1232.
        Save_Sql_Access_Table(MySqlStr, 1)


        ' Rows 1295 to 1299 put 1055 in place of the second 1048 in each half, so each half reads
        ' 1284,1048,1055,1000. The second entry for these rows is 122.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1295,2,'-1,122,1284,1048,1055,1000,1284,1048,1055,1000,-10',0,'','-1,-10',0,'')"
        ' 1295 leads Mastertype 14 row 1218. Each of 1296 to 1299 also leads exactly one
        ' Mastertype 14 row: 1219, 1220, 1221 and 1208 in turn.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1296,2,'-1,122,1284,1048,1055,1000,1284,1048,1055,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1297,2,'-1,122,1284,1048,1055,1000,1284,1048,1055,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1298,2,'-1,122,1284,1048,1055,1000,1284,1048,1055,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1299,2,'-1,122,1284,1048,1055,1000,1284,1048,1055,1000,-10',0,'','-1,-10',0,'')"
        ' The 1299 list counts as -1 and 122, then 1284,1048,1055,1000 twice, then -10. That makes
        ' 2 + 8 + 1 = 11 entries.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' From 1300, each half becomes 1283,1055,1055,1000, with 1283 replacing 1284 and 1055
        ' written twice. 1300 to 1303 keep 122 as the second entry.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1300,2,'-1,122,1283,1055,1055,1000,1283,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        ' 1300 leads Mastertype 14 row 1209, 1301 leads 1210 and 1302 leads 1211. 1303 leads three
        ' rows: 1204, 1206 and 1215.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1301,2,'-1,122,1283,1055,1055,1000,1283,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1302,2,'-1,122,1283,1055,1055,1000,1283,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1303,2,'-1,122,1283,1055,1055,1000,1283,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        ' Rows 1300 to 1303 share identical MC1 text, so only the Mastercode tells their
        ' statements apart.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' From 1304 to 1313, the second entry is 123. These Mastercodes also appear as the leading
        ' inner entry of Mastertype 13 rows further down. A number changed here has to be changed
        ' there as well.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1304,2,'-1,123,1283,1055,1055,1000,1283,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        ' Each of these codes leads Mastertype 13 rows. 1304 leads 1197, 1305 leads 1186, 1306
        ' leads 1198, 1307 leads 1187, 1308 leads 1199, 1309 leads 1188, 1310 leads 1200 and 1311
        ' leads 1189. 1312 leads five rows, and 1313 leads 1195 and 1196.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1305,2,'-1,123,1283,1055,1055,1000,1283,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        ' 1306, 1308, 1309 and 1310 leave 1283 out of the second half, so the list has eleven
        ' entries instead of twelve. 1307, 1311, 1312 and 1313 keep it.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
         "values(1306,2,'-1,123,1283,1055,1055,1000,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        ' The 1306 list counts as -1 and 123, then 1283,1055,1055,1000, then 1055,1055,1000, then
        ' -10. That makes 2 + 4 + 3 + 1 = 10 entries, while 1307 has 11.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1307,2,'-1,123,1283,1055,1055,1000,1283,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
         "values(1308,2,'-1,123,1283,1055,1055,1000,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1309,2,'-1,123,1283,1055,1055,1000,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
         "values(1310,2,'-1,123,1283,1055,1055,1000,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1311,2,'-1,123,1283,1055,1055,1000,1283,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
         "values(1312,2,'-1,123,1283,1055,1055,1000,1283,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
         "values(1313,2,'-1,123,1283,1055,1055,1000,1283,1055,1055,1000,-10',0,'','-1,-10',0,'')"
        ' 1313 is the last row of the block that starts at 1295. The next Mastertype 2 rows, 1392
        ' to 1394, go back to 1284 and 1048 in their halves.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1392 and 1393 insert 1386,1281,1281 before -10, with 1281 written twice, and leave 1284
        ' out of the second half. These two Mastercodes are used as leading entries by Mastertype
        ' 14 rows below.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(1392,2,'-1,122,1284,1048,1048,1000,1048,1048,1000,1386,1281,1281,-10',0,'','-1,-10',0,'')"
        ' The 1392 list has -1 and 122, then 1284,1048,1048,1000, then 1048,1048,1000, then 1386,
        ' 1281, 1281 and -10, for 13 entries. Neither 1281 nor 1386 is the Mastercode of any row
        ' in this method.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1393,2,'-1,122,1284,1048,1048,1000,1048,1048,1000,1386,1281,1281,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1394 uses 125 as its second entry and has the same tail as 1392 and 1393, except that
        ' 1386 is absent.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
         "values(1394,2,'-1,125,1284,1048,1048,1000,1048,1048,1000,1281,1281,-10',0,'','-1,-10',0,'')"
        ' 1394 has 12 entries, one fewer than 1392 because 1386 is left out. No other row lists
        ' 1394, so unlike 1392 and 1393 it is not used as a leading entry.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' The Mastertype 1 rows hold one inner MC1 entry between -1 and -10. Their Mastercodes,
        ' from 111 to 129, are the same numbers used as the second entry of many Mastertype 2 rows
        ' above, such as 111, 113, 115, 117, 118, 119, 122, 123, 125 and 127.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(111,1,'-1,102,-10',0,'','-1,-10',0,'')"
        ' Each Mastertype 1 list has three entries: -1, one number and -10. For 111 that number is
        ' 102, which also fills the second place in Mastertype 2 rows 1127 to 1135.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(112,1,'-1,102,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(113,1,'-1,102,-10',0,'','-1,-10',0,'')"
        ' 113 fills the second place only in Mastertype 2 row 1091.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(114,1,'-1,102,-10',0,'','-1,-10',0,'')"
        ' 112, 114, 116, 120, 121, 124, 126, 128 and 129 are seeded as Mastertype 1 rows, but none
        ' of them is the second entry of any Mastertype 2 row here.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(115,1,'-1,102,-10',0,'','-1,-10',0,'')"
        ' 115 fills the second place only in Mastertype 2 row 3.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(116,1,'-1,102,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 117 to 119 use 103, while 120, 121 and 128 use 106. 122 to 127 use 109, and 129 uses
        ' 101. Rows 111 to 116 use 102.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(117,1,'-1,103,-10',0,'','-1,-10',0,'')"
        ' 117 fills the second place only in row 1083. 118 fills it in 1112 to 1126 and in 1136 to
        ' 1148. That is 15 + 13 = 28 rows, more than any other number in that position.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(118,1,'-1,103,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(119,1,'-1,103,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(120,1,'-1,106,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(121,1,'-1,106,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(122,1,'-1,109,-10',0,'','-1,-10',0,'')"
        ' 122 fills the second place in Mastertype 2 rows 5, 1295 to 1303, 1392 and 1393. That is
        ' 1 + 9 + 2 = 12 rows. Its own list holds 109.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(125,1,'-1,109,-10',0,'','-1,-10',0,'')"
        ' 125 fills the second place in 25 Mastertype 2 rows: 24 in the run from 1079 to 1111,
        ' plus 1394.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
       "values(126,1,'-1,109,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 129 is inserted before 123, 124, 127 and 128. Each statement stands alone and none reads
        ' the table, so the insert order here does not change the data that results.
        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
       "values(129,1,'-1,101,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
      "values(123,1,'-1,109,-10',0,'','-1,-10',0,'')"
        ' 123 fills the second place in Mastertype 2 row 4 and in 1304 to 1313, which is 1 + 10 =
        ' 11 rows. Like every code from 122 to 127, its own list holds 109.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
      "values(124,1,'-1,109,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
       "values(127,1,'-1,109,-10',0,'','-1,-10',0,'')"
        ' 127 fills the second place only in row 1110, and 119 does so only in row 1104.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = " INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
      "values(128,1,'-1,106,-10',0,'','-1,-10',0,'')"
        ' With 128, every code from 111 to 129 has been inserted once. That makes nineteen
        ' Mastertype 1 rows, each with a three-entry list.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' The only Mastertype 130 row lists 201. 201 is the Mastercode of the Mastertype 11 row
        ' inserted a few statements later.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1395,130,'-1,201,-10',0,'','-1,-10',0,'')"
        ' The Mastertype values used in this method are 1, 2, 5, 9, 11, 13, 14, 16, 25 and 130,
        ' and this is the only row with 130. Its code, 1395, comes right after 1394, the last
        ' Mastertype 2 code.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' Mastertype 9 rows list from one to three inner entries. Many of these, such as 1102,
        ' 1112 to 1121, 1134 and 1135, are Mastercodes of Mastertype 2 rows above. 1159 is
        ' inserted before 1158, but the order has no effect on the data.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1159,9,'-1,1102,1134,1102,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' From the Mastertype 130 row on, the statements start with INSERT and have no leading
        ' space. SQL does not need that space, so both forms give the same statement.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1158,9,'-1,1102,1134,1102,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1160,9,'-1,1092,1134,1092,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1163 lists 1117,1112 without 1134. 1165 and 1164 follow the same two-entry form with
        ' 1120,1115 and 1119,1114.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1163,9,'-1,1117,1112,-10',0,'','-1,-10',0,'')"
        ' 1163, 1164 and 1165 each pair a code with the one five below it: 1117 with 1112, 1119
        ' with 1114, and 1120 with 1115.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1162,9,'-1,1118,1134,1113,-10',0,'','-1,-10',0,'')"
        ' 1162 lists 1118, 1134 and 1113, and 1118 - 5 = 1113. That is the same gap as in the
        ' two-entry rows, with 1134 placed between the pair. 1167 has the same shape: 1121 - 5 =
        ' 1116.
        Save_Sql_Access_Table(MySqlStr, 1)


        ' 1161 starts its list with 4, which is not a Mastercode in this method. 4 is also the
        ' leading entry of several Mastertype 13 rows below.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1161,9,'-1,4,1134,-10',0,'','-1,-10',0,'')"
        ' The 4 here matches Mastercode 4, the Mastertype 2 row seeded at the top of this method,
        ' whose second entry is 123. The Mastertype 13 rows that lead with 4 use the same number.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1165,9,'-1,1120,1115,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1164,9,'-1,1119,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        ' 1166 pairs 1119 with 1135, the only Mastertype 9 row that uses 1135 instead of 1134.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                    "values(1166,9,'-1,1119,1135,-10',0,'','-1,-10',0,'')"
        ' 1164 and 1170 also lead with 1119, but they follow it with 1114 and 1134. Here 1119 is
        ' followed by 1135.
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                    "values(1167,9,'-1,1121,1134,1116,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1169 has a single inner entry, 1117, and is the shortest Mastertype 9 list.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1169,9,'-1,1117,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1168 and 1170 to 1172 list a single Mastertype 2 Mastercode followed by 1134.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                    "values(1172,9,'-1,1121,1134,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                    "values(1168,9,'-1,1118,1134,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                    "values(1170,9,'-1,1119,1134,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                    "values(1171,9,'-1,1120,1134,-10',0,'','-1,-10',0,'')"
        ' With 1171, each code from 1158 to 1172 has been inserted once, which makes fifteen
        ' Mastertype 9 rows in all.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' The Mastertype 5 row lists 3,4,5. None of these three numbers is a Mastercode in this
        ' method.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(401,5,'-1,3,4,5,-10',0,'','-1,-10',0,'')"
        ' 3, 4 and 5 match the Mastertype 2 rows seeded at the top of this method, whose second
        ' entries are 115, 123 and 122.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' The Mastertype 11 row, Mastercode 201, lists 1173 before 3,4,5. No row here has
        ' Mastercode 1173.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(201,11,'-1,1173,3,4,5,-10',0,'','-1,-10',0,'')"
        ' The list has four inner entries, and the last three match Mastertype 2 rows 3, 4 and 5.
        ' Code 201 is itself listed by row 1395, the Mastertype 130 row.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' Mastertype 13 rows, Mastercodes 1183 to 1203, all end with 1110,1118,1117,1119, in that
        ' order. Only the leading entry changes, and it is either 4 or one of the Mastertype 2
        ' Mastercodes from 1304 to 1313.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1187,13,'-1,1307,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        ' Each Mastertype 13 list has six entries: -1, the leading code, the four tail codes and
        ' -10. The tail is written out in full in every statement, so changing it means editing
        ' all 21 of them.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1188,13,'-1,1309,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1190 uses 4 as its leading entry, instead of a Mastercode from 1304 to 1313. 1191, 1192
        ' and 1201 to 1203 do the same.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1190,13,'-1,4,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        ' 4 is the Mastercode of the top Mastertype 2 row whose second entry is 123, the same
        ' second entry that 1304 to 1313 carry. So every leading code in this group belongs to a
        ' Mastertype 2 row that lists 123.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                  "values(1189,13,'-1,1311,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                  "values(1193,13,'-1,1312,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        ' 1193 repeats 1183's list exactly. The five rows led by 1312 share identical MC1 text,
        ' and only the Mastercode tells them apart.
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                 "values(1196,13,'-1,1313,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1183 to 1185, 1193 and 1194 all lead with 1312, so these rows have identical lists.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1183,13,'-1,1312,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1184,13,'-1,1312,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1186,13,'-1,1305,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        ' 1186 is the only Mastertype 13 row led by 1305.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1185,13,'-1,1312,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1192,13,'-1,4,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
               "values(1191,13,'-1,4,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
              "values(1195,13,'-1,1313,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
            "values(1194,13,'-1,1312,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
            "values(1198,13,'-1,1306,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(1199,13,'-1,1308,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
            "values(1201,13,'-1,4,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
            "values(1202,13,'-1,4,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
             "values(1200,13,'-1,1310,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
           "values(1197,13,'-1,1304,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        ' With 1197 and 1203 in place, every code from 1183 to 1203 has been inserted once. No row
        ' in this method uses a code from 1173 to 1182.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
         "values(1203,13,'-1,4,1110,1118,1117,1119,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' Mastertype 14 rows, Mastercodes 1204 to 1224, all end with 1111,1113,1112,1114. Note
        ' that 1113 comes before 1112. Their leading entry is 5 or a Mastertype 2 Mastercode from
        ' 1295 to 1303, 1392 or 1393.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
         "values(1204,14,'-1,1303,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        ' Each Mastertype 14 list has six entries, like the Mastertype 13 ones. Its fixed tail
        ' mixes layouts: 1111 and 1114 use the short layout, while 1112 and 1113 use the long one
        ' that ends in 1386.
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
         "values(1206,14,'-1,1303,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        ' 1207 leads with 5, the same as 1212 to 1214 and 1222 to 1224.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
         "values(1207,14,'-1,5,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        ' 5 is the Mastercode of the top Mastertype 2 row whose second entry is 122. The other
        ' rows in this group are led by 1295 to 1303, 1392 and 1393, which have the same second
        ' entry.
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(1209,14,'-1,1300,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(1212,14,'-1,5,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(1213,14,'-1,5,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(1218,14,'-1,1295,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1217 leads with 1392, while 1216 and 1205 lead with 1393. These are the two Mastertype 2
        ' rows whose lists include 1281 twice.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
        "values(1217,14,'-1,1392,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
       "values(1221,14,'-1,1298,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
     "values(1222,14,'-1,5,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)


        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
      "values(1216,14,'-1,1393,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                          "values(1205,14,'-1,1393,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        ' 1205 is inserted after 1216. The codes are out of order throughout this group, but each
        ' code from 1204 to 1224 is inserted once, 21 rows in all.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1208,14,'-1,1299,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                     "values(1210,14,'-1,1301,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                     "values(1211,14,'-1,1302,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                        "values(1214,14,'-1,5,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                     "values(1215,14,'-1,1303,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                     "values(1219,14,'-1,1296,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                      "values(1220,14,'-1,1297,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                     "values(1223,14,'-1,5,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                      "values(1224,14,'-1,5,1111,1113,1112,1114,-10',0,'','-1,-10',0,'')"
        ' With 1224, the Mastertype 14 group is complete. The next code, 1225, belongs to the
        ' Mastertype 25 group.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' Mastertype 25 rows all store '-1,3,-10'. The group is 403 plus 1225 to 1232. No row here
        ' has Mastercode 3.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(403,25,'-1,3,-10',0,'','-1,-10',0,'')"
        ' The 3 here matches Mastercode 3, the Mastertype 2 row at the top of this method, whose
        ' second entry is 115. Rows 401 and 201 also list 3.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1226,25,'-1,3,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                   "values(1227,25,'-1,3,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                  "values(1229,25,'-1,3,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1230,25,'-1,3,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
          "values(1225,25,'-1,3,-10',0,'','-1,-10',0,'')"
        ' 1225 is inserted after 1230. Each code from 1225 to 1232 appears once, so with 403 this
        ' group has nine rows of identical MC1 text.
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
         "values(1228,25,'-1,3,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                  "values(1231,25,'-1,3,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                  "values(1232,25,'-1,3,-10',0,'','-1,-10',0,'')"
        ' All nine lists are the same, so changing this group's list means editing nine
        ' statements. If one is missed, rows of the same Mastertype end up with different lists.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' Mastertype 16 rows each list two entries taken from 1149 to 1154. None of those numbers
        ' is a Mastercode inserted by this method.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                  "values(1155,16,'-1,1153,1149,-10',0,'','-1,-10',0,'')"
        ' 1155 to 1157 are the only Mastertype 16 rows. Their codes sit just below the block of
        ' Mastertype 9 rows that starts at 1158.
        Save_Sql_Access_Table(MySqlStr, 1)

        ' 1156 lists 1150 before 1151, and 1157 lists 1154 before 1150. So 1150 appears in two of
        ' the three Mastertype 16 rows.
        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                  "values(1156,16,'-1,1150,1151,-10',0,'','-1,-10',0,'')"
        Save_Sql_Access_Table(MySqlStr, 1)

        MySqlStr = "INSERT INTO MasterHelp ([Mastercode],[Mastertype],[MC1],[BlockMaster],[BlockNotes],[BlockVchType],[DeactivateMaster],[DeactivateNotes]) " & _
                  "values(1157,16,'-1,1154,1150,-10',0,'','-1,-10',0,'')"
        ' The method has no return value and keeps no count. Any value that Save_Sql_Access_Table
        ' might return is dropped at each call, and nothing is passed back to the caller.
        Save_Sql_Access_Table(MySqlStr, 1)


    End Sub

End Class
