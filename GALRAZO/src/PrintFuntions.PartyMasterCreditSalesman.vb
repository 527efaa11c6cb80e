' Looks up single attributes of a party record in the master1 table by its code and turns each
' into display text for printing. Every function builds one SELECT against a column named V3, V4
' or V24 to V43, runs it on the shared recordset KP_DBFY_Rs over KP_DBFY_Conn, and reads the first
' field of the first row. A result is a formatted amount, a label chosen from a fixed integer
' code, the raw value converted to text, or the name of a second master1 row whose code the column
' holds. Because all functions reuse one recordset, each call closes whatever the previous query
' left open.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns V24 of the party row, passed through NumToWords.KPCurrencyFormat with 2 as the
    ''' second argument; a missing row or a null V24 yields an empty string.
    ''' </summary>
    Public Function Party_Max_Credit_Limit_Master(ByVal TMPMASTCODE As Long) As String
        Dim PMCL As String = ""
        Dim str As String = ""
        ' The code is a Long, so concatenation inserts a bare integer literal; for example, code
        ' 1052 gives "where code= 1052". The trailing empty string adds nothing to the statement.
        str = "select V24 from master1 where code= " & TMPMASTCODE & ""
        ' State 1 is adStateOpen. Open on an already open recordset raises an error, so the shared
        ' recordset is closed first, which discards any rows another caller was still reading.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Sets the function's implicit return value, but the explicit Return at the end supplies
        ' the actual result.
        Party_Max_Credit_Limit_Master = ""
        ' Only the first row is read, so the code is expected to identify a single master1 row.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null column is handled like a missing row and leaves the empty default in place.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                PMCL = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return PMCL
    End Function
    ''' <summary>
    ''' Maps the integer in V25 to a GST tax type label. Codes 0 to 9 each have a label; any other
    ''' value, a null or a missing row gives an empty string.
    ''' </summary>
    Public Function Party_Tax_Type_Master(ByVal TMPMASTCODE As Long) As String
        Dim TTM As String = ""
        Dim str As String = ""
        str = "select V25 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Tax_Type_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Each branch compares the field value with an integer. For example, V25 = 4 fails
                ' the tests for 0 to 3 and matches the fifth, giving "SGST(RCM)". The plain codes
                ' put CGST (1) before SGST (2), while the RCM codes put SGST (4) before CGST (5),
                ' so a label cannot be derived by adding a fixed offset.
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    TTM = "IGST"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    TTM = "CGST"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TTM = "SGST"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    TTM = "IGST(RCM)"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 4 Then
                    TTM = "SGST(RCM)"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    TTM = "CGST(RCM)"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 6 Then
                    TTM = "Cess on GST"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 7 Then
                    TTM = "A.Cess on GST"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 8 Then
                    TTM = "Cess on GST(RCM)"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 9 Then
                    TTM = "A.Cess on GST (RCM)"
                End If
            End If
        End If
        Return TTM
    End Function
    ''' <summary>
    ''' Same lookup and formatting as the credit limit, applied to V26.
    ''' </summary>
    Public Function Party_Annual_Deprition_Rate_Master(ByVal TMPMASTCODE As Long) As String
        Dim PADRM As String = ""
        Dim str As String = ""
        str = "select V26 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Annual_Deprition_Rate_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                PADRM = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return PADRM
    End Function
    ''' <summary>
    ''' Reads V27 and formats it like V26. The two columns are read by separate queries, so each
    ''' call costs its own round trip.
    ''' </summary>
    Public Function Party_Half_Deprition_Rate_Master(ByVal TMPMASTCODE As Long) As String
        Dim PHDRM As String = ""
        Dim str As String = ""
        str = "select V27 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Half_Deprition_Rate_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                PHDRM = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return PHDRM
    End Function
    ''' <summary>
    ''' Formats V28 through KPCurrencyFormat. A zero value is still formatted; only a null or a
    ''' missing row gives an empty string.
    ''' </summary>
    Public Function Party_Balance_Company_Act_Master(ByVal TMPMASTCODE As Long) As String
        Dim PBCA As String = ""
        Dim str As String = ""
        str = "select V28 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Balance_Company_Act_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                PBCA = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return PBCA
    End Function
    ''' <summary>
    ''' Translates V29 into an input tax credit eligibility label for codes 0 to 3. Code 3 produces
    ''' the literal text "None", which differs from the empty string returned for unmapped codes,
    ''' nulls and missing rows.
    ''' </summary>
    Public Function Party_ITC_Eligibilty_Master(ByVal TMPMASTCODE As Long) As String
        Dim PIEM As String = ""
        Dim str As String = ""
        str = "select V29 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_ITC_Eligibilty_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    PIEM = "Input Goods"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    PIEM = "Input Services"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    PIEM = "Capital Goods"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    PIEM = "None"
                End If
            End If
        End If
        Return PIEM
    End Function
    ''' <summary>
    ''' Returns V3 as text with no formatting. The value is converted implicitly when it is assigned
    ''' to the String variable; for example, a stored 30 becomes "30".
    ''' </summary>
    Public Function Party_Credit_Day_Purchase_Master(ByVal TMPMASTCODE As Long) As String
        Dim CDPM As String = ""
        Dim str As String = ""
        str = "select V3 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Credit_Day_Purchase_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                CDPM = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return CDPM
    End Function
    ''' <summary>
    ''' The nested query treats V30 as the code of another master1 row and returns that row's name
    ''' in one round trip. If the party row is missing or V30 is null, the outer comparison matches
    ''' no row and the result is empty. The inner query must return at most one value for the
    ''' statement to run.
    ''' </summary>
    Public Function Party_GST_Category_Master(ByVal TMPMASTCODE As Long) As String
        Dim GCM As String = ""
        Dim str As String = ""
        str = "select m.name from master1 as m where m.code=(select V30 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_GST_Category_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                GCM = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return GCM
    End Function
    ''' <summary>
    ''' Maps V33 to a transport mode. Any value outside 0 to 3, such as 4, matches no branch and
    ''' gives an empty string.
    ''' </summary>
    Public Function Party_Transport_Mode_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMM As String = ""
        Dim str As String = ""
        str = "select V33 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Transport_Mode_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    TMM = "Road"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    TMM = "Air"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TMM = "Rail"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    TMM = "Ship"
                End If
            End If
        End If
        Return TMM
    End Function
    ''' <summary>
    ''' Same two-level lookup as the GST category, through V34. If V34 points at a code with no
    ''' master1 row, the result is an empty string rather than an error.
    ''' </summary>
    Public Function Party_Category1_Master(ByVal TMPMASTCODE As Long) As String
        Dim C1M As String = ""
        Dim str As String = ""
        str = "select m.name from master1 as m where m.code=(select V34 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Category1_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                C1M = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return C1M
    End Function
    ''' <summary>
    ''' Follows V35 to the referenced master1 row's name, like the first category lookup.
    ''' </summary>
    Public Function Party_Category2_Master(ByVal TMPMASTCODE As Long) As String
        Dim C2M As String = ""
        Dim str As String = ""
        str = "select m.name from master1 as m where m.code=(select V35 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Category2_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                C2M = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return C2M
    End Function
    ''' <summary>
    ''' Maps V36 to a payee type label for codes 0 to 11. Code 11 yields "Others", while values
    ''' above 11 or below 0 yield an empty string.
    ''' </summary>
    Public Function Party_Party_Payee_Master(ByVal TMPMASTCODE As Long) As String
        Dim PPM As String = ""
        Dim str As String = ""
        str = "select V36 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Party_Payee_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' For example, V36 = 9 fails the tests for 0 to 8 and matches the tenth
                ' comparison, returning "Hindu Undivided Family".
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    PPM = "Domestic Company"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    PPM = "Partnership Firm"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    PPM = "Individual - Residents"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    PPM = "Individual - Non Residents"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 4 Then
                    PPM = "Co-operative Society"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    PPM = "Govt. Body"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 6 Then
                    PPM = "Foreign Company"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 7 Then
                    PPM = "Body of Individuals"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 8 Then
                    PPM = "Association of Persons"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 9 Then
                    PPM = "Hindu Undivided Family"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 10 Then
                    PPM = "Trust"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 11 Then
                    PPM = "Others"
                End If
            End If
        End If
        Return PPM
    End Function

    ''' <summary>
    ''' Resolves V37 to the name of the master1 row it references, using the same nested query as
    ''' the category lookups.
    ''' </summary>
    Public Function Party_Bank_Name_Master(ByVal TMPMASTCODE As Long) As String
        Dim BNM As String = ""
        Dim str As String = ""
        str = "select m.name from master1 as m where m.code=(select V37 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Bank_Name_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                BNM = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return BNM
    End Function
    ''' <summary>
    ''' The first salesman slot spans V38 (a name through a referenced row), V39 and V40. The second
    ''' slot uses V41 to V43 with the same layout.
    ''' </summary>
    Public Function Party_Salesman_Name1_Master(ByVal TMPMASTCODE As Long) As String
        Dim SN1M As String = ""
        Dim str As String = ""
        str = "select m.name from master1 as m where m.code=(select V38 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Salesman_Name1_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                SN1M = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return SN1M
    End Function
    ''' <summary>
    ''' V39 is returned as raw text with no label mapping, unlike the coded columns V25, V29, V33
    ''' and V36.
    ''' </summary>
    Public Function Party_Salesman_Mode1_Master(ByVal TMPMASTCODE As Long) As String
        Dim SM1M As String = ""
        Dim str As String = ""
        str = "select V39 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Salesman_Mode1_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                SM1M = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return SM1M
    End Function
    ''' <summary>
    ''' Returns V4 unformatted, in the same way V3 is returned.
    ''' </summary>
    Public Function Party_Credit_Day_Sale_Master(ByVal TMPMASTCODE As Long) As String
        Dim CDSM As String = ""
        Dim str As String = ""
        str = "select V4 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Credit_Day_Sale_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                CDSM = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return CDSM
    End Function
    ''' <summary>
    ''' V40 is returned as raw text, not through KPCurrencyFormat, so its decimal places depend on
    ''' how the stored value converts to a string.
    ''' </summary>
    Public Function Party_Salesman_Commission1_Master(ByVal TMPMASTCODE As Long) As String
        Dim SC1M As String = ""
        Dim str As String = ""
        str = "select V40 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Salesman_Commission1_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                SC1M = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return SC1M
    End Function
    ''' <summary>
    ''' Returns the name of the row referenced by V41, resolved with the same nested query as V38.
    ''' </summary>
    Public Function Party_Salesman_Name2_Master(ByVal TMPMASTCODE As Long) As String
        Dim SN2M As String = ""
        Dim str As String = ""
        str = "select m.name from master1 as m where m.code=(select V41 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Salesman_Name2_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                SN2M = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return SN2M
    End Function
    ''' <summary>
    ''' Returns raw V42 as text, the second-slot counterpart of V39.
    ''' </summary>
    Public Function Party_Salesman_Mode2_Master(ByVal TMPMASTCODE As Long) As String
        Dim SM2M As String = ""
        Dim str As String = ""
        str = "select V42 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Salesman_Mode2_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                SM2M = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return SM2M
    End Function
    ''' <summary>
    ''' Returns raw V43 as text. Like every function here, it leaves KP_DBFY_Rs open after
    ''' returning, and the next lookup closes it.
    ''' </summary>
    Public Function Party_Salesman_Commission2_Master(ByVal TMPMASTCODE As Long) As String
        Dim SC2M As String = ""
        Dim str As String = ""
        str = "select V43 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Salesman_Commission2_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                SC2M = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return SC2M
    End Function

End Class
