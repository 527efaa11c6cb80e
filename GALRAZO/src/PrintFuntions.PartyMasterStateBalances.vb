''' <summary>
''' Reads single values from the master1 row whose code equals the passed number and returns them as
''' strings for printing. Each function builds its own SELECT, closes the shared
''' GlobalConntion.KP_DBFY_Rs recordset if it is open, reopens it on GlobalConntion.KP_DBFY_Conn and
''' reads the first field of the first row. Some functions return the column as text, two format a
''' date, three pass an amount to NumToWords.KPCurrencyFormat, one maps a number to a label, and
''' several follow a column to a second master1 row and return that row's name. All of them reuse
''' one recordset and leave it open, so a caller must finish with data read from it before making
''' the next call. A missing row or a null value gives an empty string rather than an error.
''' </summary>
Public Class PrintFuntions

    ''' <summary>
    ''' Returns column T65 of the master1 row whose code is TMPMASTCODE. The plain lookups below
    ''' repeat these exact steps and change only the column named in the SELECT.
    ''' </summary>
    Public Function Party_Option_Field15_Master(ByVal TMPMASTCODE As Long) As String
        ' Starting empty lets both the no-row path and the null-value path fall through to
        ' returning an empty string without extra branches.
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        ' TMPMASTCODE is a Long, so the concatenation adds only digits and an optional minus sign.
        ' For example, 1024 produces the text select T65 from master1 where code= 1024.
        STR = "select T65 from master1 where code= " & TMPMASTCODE & ""
        ' State 1 is the ADO open state. An open recordset has to be closed before Open is called
        ' again, and closing it discards whatever row another lookup last left in it.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        ' The recordset stays open after the function returns. The next lookup on the same object
        ' closes it again.
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        ' Only the first field of the first row is read. If several master1 rows shared a code,
        ' the later ones would be ignored.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' A DBNull value cannot be turned into a String, so this check keeps a null column
            ' from reaching the assignment.
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The field is converted to String implicitly. Numeric or date columns therefore
                ' come back in their default text form, not a formatted one.
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Option_Field15_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Same lookup on column T66. An empty result does not show whether the row was missing or T66
    ''' was null.
    ''' </summary>
    Public Function Party_Option_Field16_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T66 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Option_Field16_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Same lookup on column T67. The returned text keeps whatever spacing or case the column
    ''' holds.
    ''' </summary>
    Public Function Party_Option_Field17_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T67 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Option_Field17_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Same lookup on column T68, with the same empty-string result for a missing row or a null
    ''' value.
    ''' </summary>
    Public Function Party_Option_Field18_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T68 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Option_Field18_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Same lookup on column T69. The result is fully read into CHR_TEMP before the function ends,
    ''' so later reuse of the recordset does not change it.
    ''' </summary>
    Public Function Party_Option_Field19_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T69 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Option_Field19_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Same lookup on column T70, the last of the numbered option fields in this group.
    ''' </summary>
    Public Function Party_Option_Field20_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T70 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Option_Field20_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Reads column T6 from the same party row and returns it unformatted.
    ''' </summary>
    Public Function Party_Contact_Person_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T6 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Contact_Person_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Reads column T7 from the party row and returns it as stored.
    ''' </summary>
    Public Function Party_CSTNo_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T7 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_CSTNo_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Reads column T71. The text is returned as stored, so leading zeros survive only if the
    ''' column keeps them as text.
    ''' </summary>
    Public Function Party_PinCode_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T71 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_PinCode_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Returns T72 as text, not as a number. A caller that needs arithmetic must convert it and
    ''' handle the empty-string case first.
    ''' </summary>
    Public Function Party_Distance_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T72 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Distance_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Reads column T8 from the party row and returns it unchanged.
    ''' </summary>
    Public Function Party_Email_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T8 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Email_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Reads column T9 from the party row and returns it unchanged.
    ''' </summary>
    Public Function Party_Fax_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T9 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Fax_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Reads T90 and formats it as a date instead of returning the raw value. A null T90 gives an
    ''' empty string rather than a formatted default date.
    ''' </summary>
    Public Function Party_Date_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T90 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The custom pattern zero-pads the day and month and uses hyphens whatever the
                ' machine's date order. For example, day 7 of month 9 prints as 07-09 followed by
                ' a four-digit year.
                CHR_TEMP = Format(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
        Party_Date_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Same date formatting as Party_Date_Master, applied to column T91.
    ''' </summary>
    Public Function Party_DateofAnniversary_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select T91 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = Format(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
        Party_DateofAnniversary_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Looks up two rows in one query. The inner SELECT reads V10 from the party's row, and the
    ''' outer SELECT returns the name of the master1 row whose code equals that value. For example,
    ''' if party 1024 has V10 = 57, the result is the name of row 57.
    ''' </summary>
    Public Function Party_StateName_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        ' Comparing with = against a subquery needs that subquery to return at most one value,
        ' which holds only while code identifies a single master1 row. A null V10, a missing party
        ' or a missing target row leaves the outer query empty, so the result is an empty string.
        STR = "select m.name from master1 as m where m.code=(select V10 from master1 where code= " & TMPMASTCODE & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_StateName_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Turns the number stored in V11 into a label. 21 and 25 both give Un-Registered, 22 gives
    ''' Registered, 23 gives Composition and 24 gives UIN Holder. Any other value, including 0,
    ''' leaves the result empty, just like a missing row or a null V11.
    ''' </summary>
    Public Function Party_Type_Of_Dealer_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select V11 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The field is an Object compared with integer literals, so the comparison runs at
                ' run time after numeric conversion. The branches are tested from the top, and the
                ' first match sets the label.
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value = 21 Then
                    CHR_TEMP = "Un-Registered"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(0).Value = 22 Then
                    CHR_TEMP = "Registered"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(0).Value = 23 Then
                    CHR_TEMP = "Composition"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(0).Value = 24 Then
                    CHR_TEMP = "UIN Holder"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(0).Value = 25 Then
                    CHR_TEMP = "Un-Registered"
                End If
            End If
        End If
        Party_Type_Of_Dealer_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Returns V12 after passing it through NumToWords.KPCurrencyFormat with 2 as the second
    ''' argument. Grouping, decimals and symbols are all decided by that function. A null V12 is
    ''' never formatted and gives an empty string, not a formatted zero.
    ''' </summary>
    Public Function Party_Opnening_Balance_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select V12 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Party_Opnening_Balance_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Same currency formatting applied to V13. As with V12, a null amount and a missing row give
    ''' the same empty result.
    ''' </summary>
    Public Function Party_Previous_Balance_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select V13 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Party_Previous_Balance_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Same two-step name lookup as Party_StateName_Master, following V14 instead of V10 to the
    ''' target master1 row.
    ''' </summary>
    Public Function Party_Ship_StateName_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select m.name from master1 as m where m.code=(select V14 from master1 where code= " & TMPMASTCODE & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Ship_StateName_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Follows V15 to another master1 row and returns that row's name. If V15 is null or points to
    ''' no row, the result is empty.
    ''' </summary>
    Public Function Party_Ship_CountryName_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select m.name from master1 as m where m.code=(select V15 from master1 where code= " & TMPMASTCODE & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Ship_CountryName_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Reads the amount in V16 and formats it with NumToWords.KPCurrencyFormat and 2, the same way
    ''' as the V12 and V13 amounts.
    ''' </summary>
    Public Function Party_Multi_Opening_Default_Currency_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select V16 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Party_Multi_Opening_Default_Currency_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Follows V17 to another master1 row and returns that row's name rather than the code held in
    ''' V17.
    ''' </summary>
    Public Function Party_Multi_Default_Currency_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select m.name from master1 as m where m.code=(select V17 from master1 where code= " & TMPMASTCODE & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Multi_Default_Currency_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Follows V18 to another master1 row and returns its name. The query needs only one round trip
    ''' because the subquery resolves the code.
    ''' </summary>
    Public Function Party_City_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select m.name from master1 as m where m.code=(select V18 from master1 where code= " & TMPMASTCODE & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_City_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Follows V2, not a column in the V1x range, to another master1 row and returns that row's
    ''' name.
    ''' </summary>
    Public Function Party_CountryName_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select m.name from master1 as m where m.code=(select V2 from master1 where code= " & TMPMASTCODE & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_CountryName_Master = CHR_TEMP
    End Function

    ''' <summary>
    ''' Follows V21 to another master1 row and returns its name. Like every lookup here, it closes
    ''' and reopens the shared recordset, which clears any row a previous call left in it.
    ''' </summary>
    Public Function Party_Ship_City_Master(ByVal TMPMASTCODE As Long) As String
        Dim CHR_TEMP As String = ""
        Dim STR As String
        Dim RESULT As String
        STR = "select m.name from master1 as m where m.code=(select V21 from master1 where code= " & TMPMASTCODE & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(STR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RESULT = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CHR_TEMP = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Party_Ship_City_Master = CHR_TEMP
    End Function

End Class
