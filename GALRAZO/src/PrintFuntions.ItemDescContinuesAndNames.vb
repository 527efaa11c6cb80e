' Builds print text for one item row of a voucher from the database. Item_Description_Continues
' reads the text columns T1 to T20 of the TRAN2 row picked by TRANTYPE=1, voucher code and serial
' number, and joins the non-blank ones into a multi-line string. Each of the seven
' Item_DescN_Name_If_Any_Value functions fetches the caption that MASTERADDFLDDESC defines for
' description slot N of that row's series. Every function reuses the shared recordset KP_DBFY_Rs
' on KP_DBFY_Conn and closes it first if it is open, so a caller must not be walking that
' recordset when it calls any of them.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Reads the first record the query returns and gives back its columns in the order T1 to T20.
    ''' Each kept column is followed by vbCrLf, so a non-empty result always ends in a line break,
    ''' and splitting it on vbCrLf yields a trailing empty piece.
    ''' </summary>
    Function Item_Description_Continues(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional TMPDESCNO As Long = 0) As String
        ' Assigning to the function name sets the return value early, so every path that finds no
        ' data returns an empty string.
        Item_Description_Continues = ""
        Dim TMPSTR As String
        Dim NOTFNDCODE As String
        ' TRANTYPE=1 is fixed here and in the subquery of every caption function below, so all of
        ' them look at the same kind of TRAN2 row for a given voucher code and serial number.
        TMPSTR = "SELECT T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,T11,T12,T13,T14,T15,T16,T17,T18,T19,T20 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        ' State 1 is adStateOpen in ADO. Calling Open on a recordset that is already open raises
        ' an error, which is why the shared recordset is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        NOTFNDCODE = ""
        ' When no row matches, the function skips every column test and returns the empty string
        ' set above.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The blank test runs on the trimmed value, so nulls and whitespace-only columns are
            ' skipped, but a kept column is appended untrimmed. For example, T1 "Red", T2 "  ", T3
            ' null and T4 "Large " give "Red" & vbCrLf & "Large " & vbCrLf, so gaps close up
            ' instead of leaving empty lines.
            If Not IsDBNull(KP_DBFY_Rs.Fields("T1").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T1").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T1").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T2").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T2").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T2").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T3").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T3").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T3").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T4").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T4").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T4").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T5").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T5").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T5").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T6").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T6").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T6").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T7").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T7").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T7").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T8").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T8").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T8").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T9").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T9").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T9").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T10").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T10").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T10").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T11").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T11").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T11").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T12").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T12").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T12").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T13").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T13").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T13").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T14").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T14").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T14").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T15").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T15").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T15").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T16").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T16").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T16").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T17").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T17").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T17").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T18").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T18").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T18").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T19").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T19").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T19").Value & vbCrLf
            If Not IsDBNull(KP_DBFY_Rs.Fields("T20").Value) AndAlso Len(Trim(KP_DBFY_Rs.Fields("T20").Value)) > 0 Then Item_Description_Continues = Item_Description_Continues & KP_DBFY_Rs.Fields("T20").Value & vbCrLf
        End If
    End Function
    ''' <summary>
    ''' Returns the caption of description slot 1 (SRNO=1, ADDDESTYPE=1) for the series of the given
    ''' item row, with three outcomes. It returns "" when no caption row exists, the caption text
    ''' when one is stored, and "{REMOVE_BLANK_ROW}" when a row exists but its caption is null.
    ''' </summary>
    Public Function Item_Desc1_Name_If_Any_Value(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Item_Desc1_Name_If_Any_Value = ""

        Dim TMPSTR As String
        Dim NOTFNDCODE As String



        ' The subquery maps the item row to its SERIESCODE, which is then matched against
        ' MASTERCODE. If several caption rows match, only the one on the current record after Open
        ' is used.
        TMPSTR = "SELECT CAPTION FROM MASTERADDFLDDESC WHERE SRNO=1 AND ADDDESTYPE=1 AND MASTERCODE IN (SELECT SERIESCODE FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ") "

        ' Shares the recordset with every other function here, so calling this one discards
        ' whatever query was last open on it.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        NOTFNDCODE = ""

        ' A positive RecordCount is the only test for a hit. Any other value leaves the result as
        ' "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only a database null produces the marker. A caption stored as an empty string is
            ' returned as "", the same as when no row exists at all.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Desc1_Name_If_Any_Value = KP_DBFY_Rs.Fields(0).Value
            Else
                Item_Desc1_Name_If_Any_Value = "{REMOVE_BLANK_ROW}"
            End If
        End If

    End Function
    ''' <summary>
    ''' Works like the slot 1 function but reads SRNO=2. The seven caption functions differ only in
    ''' this literal and their names, so a change to the lookup has to be repeated in each one.
    ''' </summary>
    Public Function Item_Desc2_Name_If_Any_Value(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Item_Desc2_Name_If_Any_Value = ""
        Dim TMPSTR As String
        Dim NOTFNDCODE As String

        ' The voucher code and serial number are joined into the SQL text as plain numbers, in the
        ' same shape as in the other functions.
        TMPSTR = "SELECT CAPTION FROM MASTERADDFLDDESC WHERE SRNO=2 AND ADDDESTYPE=1 AND MASTERCODE IN (SELECT SERIESCODE FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        NOTFNDCODE = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Desc2_Name_If_Any_Value = KP_DBFY_Rs.Fields(0).Value
            Else
                Item_Desc2_Name_If_Any_Value = "{REMOVE_BLANK_ROW}"
            End If
        End If

    End Function
    ''' <summary>
    ''' Slot 3 caption lookup. It has the same three outcomes as slot 1: "", the caption, or the
    ''' null marker.
    ''' </summary>
    Public Function Item_Desc3_Name_If_Any_Value(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Item_Desc3_Name_If_Any_Value = ""


        Dim TMPSTR As String
        Dim NOTFNDCODE As String

        TMPSTR = "SELECT CAPTION FROM MASTERADDFLDDESC WHERE SRNO=3 AND ADDDESTYPE=1 AND MASTERCODE IN (SELECT SERIESCODE FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        NOTFNDCODE = ""

        ' For example, if the item's series has a slot 3 row whose CAPTION is null, the result is
        ' "{REMOVE_BLANK_ROW}". If the series has no slot 3 row, the result is "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Desc3_Name_If_Any_Value = KP_DBFY_Rs.Fields(0).Value
            Else
                Item_Desc3_Name_If_Any_Value = "{REMOVE_BLANK_ROW}"
            End If
        End If
    End Function
    ''' <summary>
    ''' Slot 4 caption lookup. The item row is found by both voucher code and serial number, so two
    ''' lines of one voucher with different series can get different captions.
    ''' </summary>
    Public Function Item_Desc4_Name_If_Any_Value(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Item_Desc4_Name_If_Any_Value = ""


        Dim TMPSTR As String
        Dim NOTFNDCODE As String

        TMPSTR = "SELECT CAPTION FROM MASTERADDFLDDESC WHERE SRNO=4 AND ADDDESTYPE=1 AND MASTERCODE IN (SELECT SERIESCODE FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        NOTFNDCODE = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Desc4_Name_If_Any_Value = KP_DBFY_Rs.Fields(0).Value
            Else
                Item_Desc4_Name_If_Any_Value = "{REMOVE_BLANK_ROW}"
            End If
        End If
    End Function
    ''' <summary>
    ''' Slot 5 caption lookup, keyed on SRNO=5 of MASTERADDFLDDESC with the same subquery on TRAN2.
    ''' </summary>
    Public Function Item_Desc5_Name_If_Any_Value(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Item_Desc5_Name_If_Any_Value = ""


        Dim TMPSTR As String
        Dim NOTFNDCODE As String

        TMPSTR = "SELECT CAPTION FROM MASTERADDFLDDESC WHERE SRNO=5 AND ADDDESTYPE=1 AND MASTERCODE IN (SELECT SERIESCODE FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        NOTFNDCODE = ""

        ' The caption value is implicitly converted to String when it is assigned to the function
        ' result.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Desc5_Name_If_Any_Value = KP_DBFY_Rs.Fields(0).Value
            Else
                Item_Desc5_Name_If_Any_Value = "{REMOVE_BLANK_ROW}"
            End If
        End If
    End Function
    ''' <summary>
    ''' Slot 6 caption lookup, with the same reset of the shared recordset before the query runs.
    ''' </summary>
    Public Function Item_Desc6_Name_If_Any_Value(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Item_Desc6_Name_If_Any_Value = ""

        Dim TMPSTR As String
        Dim NOTFNDCODE As String

        TMPSTR = "SELECT CAPTION FROM MASTERADDFLDDESC WHERE SRNO=6 AND ADDDESTYPE=1 AND MASTERCODE IN (SELECT SERIESCODE FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        NOTFNDCODE = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Desc6_Name_If_Any_Value = KP_DBFY_Rs.Fields(0).Value
            Else
                Item_Desc6_Name_If_Any_Value = "{REMOVE_BLANK_ROW}"
            End If
        End If
    End Function
    ''' <summary>
    ''' Slot 7 caption lookup, the highest slot these functions cover.
    ''' </summary>
    Public Function Item_Desc7_Name_If_Any_Value(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Item_Desc7_Name_If_Any_Value = ""

        Dim TMPSTR As String
        Dim NOTFNDCODE As String

        TMPSTR = "SELECT CAPTION FROM MASTERADDFLDDESC WHERE SRNO=7 AND ADDDESTYPE=1 AND MASTERCODE IN (SELECT SERIESCODE FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        NOTFNDCODE = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Desc7_Name_If_Any_Value = KP_DBFY_Rs.Fields(0).Value
            Else
                ' The marker text is the same literal in all seven functions. Changing it in only
                ' one would make that slot report a different marker from the rest.
                Item_Desc7_Name_If_Any_Value = "{REMOVE_BLANK_ROW}"
            End If
        End If
    End Function

End Class
