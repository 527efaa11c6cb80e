' Fetches single fields of an item's master record for printing, either for the item on a given
' line of a voucher or, when the serial number is negative, for the item whose code is passed
' directly. Every function follows the same path: start with an empty result, build one SQL
' string, close the shared recordset KP_DBFY_Rs if it is open, reopen it on KP_DBFY_Conn, and
' return column 0 of the current row as text. When no row is found or the value is null, the
' result stays "". All functions reuse that one recordset, so each call throws away whatever the
' previous call left open, and a caller must take its result before calling the next function.
Imports ADODB
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Uses a two-step lookup. The voucher line gives the item code from TRAN2.MASTERCODE1, the
    ''' item's V4 value is then used as a MASTER1 code, and the T1 of that second record is
    ''' returned. For example, with TMPVCHCODE=500 and TMPSRNO=-1, it reads V4 of record 500, say
    ''' 12, then returns T1 of record 12.
    ''' </summary>
    Public Function Item_Alt_Unit_UQC(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Alt_Unit_UQC = ""
        ' Only rows with TRANTYPE=1 are matched, and both keys are Longs joined straight into the
        ' text. IN rather than = means several matching voucher lines do not make the query fail;
        ' only the row the recordset is positioned on after Open is read.
        strSQL = "SELECT T1 FROM  MASTER1 WHERE CODE IN (SELECT V4 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        ' A negative TMPSRNO changes what the first argument means: it is then an item code in
        ' MASTER1, not a voucher code, so TRAN2 is skipped entirely.
        If TMPSRNO < 0 Then strSQL = "SELECT T1 FROM MASTER1 WHERE CODE IN (SELECT V4 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        ' State 1 is ADO's adStateOpen. An ADO recordset must be closed before Open can run on it
        ' again, and because the recordset is shared, this also discards the rows from the
        ' previous lookup.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        ' With no matching row the function keeps the "" set at its start, so callers can print
        ' the result without checking for Nothing.
        If KP_DBFY_Rs.RecordCount > 0 Then

            ' Assigning DBNull to a String would throw, so a null column is left as "" instead.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Alt_Unit_UQC = KP_DBFY_Rs.Fields(0).Value

        End If
    End Function
    ''' <summary>
    ''' Reads the item's V5 and passes it through KPCurrencyFormat with 2 as the second argument, so
    ''' the result is the helper's text rather than the raw number. Row selection and the
    ''' negative-serial rule are the same as in Item_Alt_Unit_UQC, but there is only one lookup
    ''' level.
    ''' </summary>
    Public Function Item_Con_Factor_Main_Alt(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Con_Factor_Main_Alt = ""
        strSQL = "SELECT V5 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT V5 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            ' KPCurrencyFormat is called only for a non-null value, so a null V5 gives "" rather
            ' than a formatted zero.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Con_Factor_Main_Alt = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)

        End If
    End Function
    ''' <summary>
    ''' Same pattern as Item_Con_Factor_Main_Alt, but reads column V9.
    ''' </summary>
    Public Function Item_Con_Factor_Alt_Sub(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Con_Factor_Alt_Sub = ""
        strSQL = "SELECT V9 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT V9 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Con_Factor_Alt_Sub = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)

        End If
    End Function
    ''' <summary>
    ''' Returns the item's T1 text as stored, with no formatting. Descriptions 1 to 4 read T1 to T4
    ''' of the item record itself, not through V4 as Item_Alt_Unit_UQC does.
    ''' </summary>
    Public Function Item_Description1_Master(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Description1_Master = ""
        strSQL = "SELECT T1 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT T1 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Description1_Master = KP_DBFY_Rs.Fields(0).Value

        End If
    End Function
    ''' <summary>
    ''' Same as Item_Description1_Master, but reads T2.
    ''' </summary>
    Public Function Item_Description2_Master(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Description2_Master = ""
        strSQL = "SELECT T2 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT T2 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Description2_Master = KP_DBFY_Rs.Fields(0).Value

        End If
    End Function
    ''' <summary>
    ''' Same as Item_Description1_Master, but reads T3.
    ''' </summary>
    Public Function Item_Description3_Master(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Description3_Master = ""
        strSQL = "SELECT T3 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT T3 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Description3_Master = KP_DBFY_Rs.Fields(0).Value

        End If
    End Function
    ''' <summary>
    ''' Same as Item_Description1_Master, but reads T4.
    ''' </summary>
    Public Function Item_Description4_Master(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Description4_Master = ""
        strSQL = "SELECT T4 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT T4 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Description4_Master = KP_DBFY_Rs.Fields(0).Value

        End If
    End Function
    ''' <summary>
    ''' From description 5 onward, the column numbers jump: descriptions 5 to 10 map to T71 to T76,
    ''' not T5 to T10. Anyone adding a description must follow this table, not the function number.
    ''' </summary>
    Public Function Item_Description5_Master(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Description5_Master = ""
        strSQL = "SELECT T71 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT T71 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Description5_Master = KP_DBFY_Rs.Fields(0).Value

        End If
    End Function
    ''' <summary>
    ''' Same as Item_Description5_Master, but reads T72.
    ''' </summary>
    Public Function Item_Description6_Master(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Description6_Master = ""
        strSQL = "SELECT T72 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT T72 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Description6_Master = KP_DBFY_Rs.Fields(0).Value

        End If
    End Function
    ''' <summary>
    ''' Same as Item_Description5_Master, but reads T73.
    ''' </summary>
    Public Function Item_Description7_Master(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Description7_Master = ""
        strSQL = "SELECT T73 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT T73 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Description7_Master = KP_DBFY_Rs.Fields(0).Value

        End If
    End Function
    ''' <summary>
    ''' Same as Item_Description5_Master, but reads T74.
    ''' </summary>
    Public Function Item_Description8_Master(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Description8_Master = ""
        strSQL = "SELECT T74 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT T74 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Description8_Master = KP_DBFY_Rs.Fields(0).Value

        End If
    End Function
    ''' <summary>
    ''' Same as Item_Description5_Master, but reads T75.
    ''' </summary>
    Public Function Item_Description9_Master(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Description9_Master = ""
        strSQL = "SELECT T75 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT T75 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Description9_Master = KP_DBFY_Rs.Fields(0).Value

        End If
    End Function
    ''' <summary>
    ''' Same as Item_Description5_Master, but reads T76.
    ''' </summary>
    Public Function Item_Description10_Master(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Description10_Master = ""
        strSQL = "SELECT T76 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT T76 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Description10_Master = KP_DBFY_Rs.Fields(0).Value

        End If
    End Function
    ''' <summary>
    ''' TMPDESCNO chooses between one optional field and all twenty at once. A value from 1 to 20
    ''' reads column T50+n. Any other value, including the default 0, a negative number or 21,
    ''' returns T51 to T70 joined into one string with " ; " between them.
    ''' </summary>
    Public Function Item_Opt_Field(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String, strOPtfield As String
        strOPtfield = "T51"
        If TMPDESCNO > 0 And TMPDESCNO <= 20 Then
            ' + binds tighter than &, so the number is added before it is joined to "T". For
            ' example, TMPDESCNO=3 gives 50+3=53 and then "T53", and 20 gives "T70".
            strOPtfield = "T" & 50 + TMPDESCNO
        End If
        Item_Opt_Field = ""
        ' Repeats the same range test as above, because the range decides the shape of the whole
        ' query and not only the column name.
        If TMPDESCNO > 0 And TMPDESCNO <= 20 Then
            strSQL = "SELECT " & strOPtfield & " FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
            If TMPSRNO < 0 Then strSQL = "SELECT " & strOPtfield & " FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        Else
            ' The joining is done inside the SQL with & between the columns, so this branch
            ' depends on the database accepting & for string concatenation. The result still comes
            ' back as a single column 0, which lets the read code below treat both branches the
            ' same way.
            strSQL = "SELECT T51 & ' ; ' & T52 & ' ; ' & T53& ' ; ' & T54& ' ; ' & T55& ' ; ' & T56& ' ; ' & T57& ' ; ' & T58 & ' ; ' & T59 & ' ; ' & T60 & ' ; ' & T61 & ' ; ' & T62 & ' ; ' & T63 & ' ; ' & T64 & ' ; ' & T65 & ' ; ' & T66 & ' ; ' & T67 & ' ; ' & T68 & ' ; ' & T69 & ' ; ' & T70  FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
            If TMPSRNO < 0 Then strSQL = "SELECT T51 & ' ; ' & T52 & ' ; ' & T53& ' ; ' & T54& ' ; ' & T55& ' ; ' & T56& ' ; ' & T57& ' ; ' & T58 & ' ; ' & T59 & ' ; ' & T60 & ' ; ' & T61 & ' ; ' & T62 & ' ; ' & T63 & ' ; ' & T64 & ' ; ' & T65 & ' ; ' & T66 & ' ; ' & T67 & ' ; ' & T68 & ' ; ' & T69 & ' ; ' & T70 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Both branches end here with a query that returns exactly one column, so one shared
        ' open-and-read sequence serves both the single-field and the joined-field case.
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            ' In the joined branch, the whole expression comes back as one value. If the database
            ' treats the expression as null, the function returns "", not a partial list.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Opt_Field = KP_DBFY_Rs.Fields(0).Value

        End If
    End Function
    ''' <summary>
    ''' Reads the item's V19 and formats it with KPPriceFormat. Row selection and the
    ''' negative-serial rule are the same as in the other lookups here.
    ''' </summary>
    Public Function Item_Sale_Price_Main_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Sale_Price_Main_Unit = ""
        strSQL = "SELECT V19 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT V19 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            ' Only a non-null V19 is formatted; a null leaves the result as "".
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Sale_Price_Main_Unit = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)

        End If
    End Function

    ''' <summary>
    ''' Same as Item_Sale_Price_Main_Unit, but reads V21.
    ''' </summary>
    Public Function Item_Sale_Price_Sub_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSQL As String, vtmpCount As String, tmpAns As String
        Item_Sale_Price_Sub_Unit = ""
        strSQL = "SELECT V21 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strSQL = "SELECT V21 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tmpAns = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            ' As in the main-unit version, KPPriceFormat is applied only when V21 is not null.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Sale_Price_Sub_Unit = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)

        End If
    End Function


End Class
