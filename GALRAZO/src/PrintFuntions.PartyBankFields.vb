' Reads single fields from a MASTER1 record for printing, and picks that record in one of two
' ways. The Party_ functions take the master code from TRAN1.V1 of the voucher TMPVCHCODE. The
' Account_ functions take TRAN2.mastercode1 from that voucher's line with the given srno and
' trantype=0. Each function builds a SQL string by joining the numbers into it as text, reopens
' the shared recordset KP_DBFY_Rs on KP_DBFY_Conn, and returns the first column of the first row,
' or "" when there is no row or the value is Null. Every call closes whatever KP_DBFY_Rs held
' before, so a caller must finish reading that recordset before calling any function here.
Imports ADODB

Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns T11 of the account on one voucher line. For example, VCHCODE 120 and srno 2 pick the
    ''' mastercode1 of the TRAN2 rows with VCHCODE=120, srno=2 and trantype=0, and T11 of the
    ''' matching MASTER1 row is returned.
    ''' </summary>
    Function Account_IEC_Code(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        ' The Long arguments are joined into the query as plain numeric literals. IN is used
        ' rather than =, so the subquery may return several codes without an error, but only the
        ' first resulting row is read below.
        Dim SQLString As String = "SELECT T11 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        ' ADO raises an error when Open is called on a recordset that is already open, so the
        ' shared recordset left open by the previous lookup must be closed first.
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        ' The recordset stays open after the function returns and is only closed by the next
        ' lookup that reuses it.
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Account_IEC_Code = ""
        ' When no MASTER1 row matches, for example a voucher line with trantype other than 0,
        ' AccountINDData keeps its initial "" and that is returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Assigning DBNull to a String throws InvalidCastException, so a Null field is skipped
            ' and the result stays "".
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Only the row at the current cursor position is read, so if several MASTER1 rows
                ' match, the others are ignored.
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns T12 of the party on the voucher, found through TRAN1.V1. TMPSRNO is not used here,
    ''' so every line of the same voucher gives the same result.
    ''' </summary>
    Function Party_IT_PAN(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        ' The subquery has no row filter other than VCHCODE, so if TRAN1 holds more than one row
        ' for the voucher, all their V1 codes are candidates and the first MASTER1 row returned
        ' wins.
        Dim SQLString As String = "SELECT T12 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Party_IT_PAN = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns the same column T12 as Party_IT_PAN, but for the account on the TRAN2 line given by
    ''' TMPSRNO rather than for the voucher's party.
    ''' </summary>
    Function Account_IT_PAN(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String = "SELECT T12 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Account_IT_PAN = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns T17 for the voucher's party. TMPSRNO is ignored, as in the other TRAN1-based
    ''' lookups.
    ''' </summary>
    Function Party_IT_Ward(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String = "SELECT T17 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Party_IT_Ward = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns T17 for the account on the given voucher line.
    ''' </summary>
    Function Account_IT_Ward(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        ' The conditions appear in a different order from the sibling queries, but the filter is
        ' the same: srno, trantype=0 and VCHCODE.
        Dim SQLString As String = "SELECT T17 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Account_IT_Ward = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Turns the numeric code in V36 of the voucher's party into a category name. For example, V36
    ''' = 3 gives "Individual - Non Residents" and 9 gives "Hindu Undivided Family". A code outside
    ''' 0 to 11 matches no branch, so "" is returned.
    ''' </summary>
    Function Party_Payee_Catogery(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String = "SELECT V36 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Party_Payee_Catogery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Field.Value is an Object, so each branch reads the field again and compares it
                ' with the number at run time.
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    AccountINDData = "Domestic Company"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    AccountINDData = "Partnership Firm"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    AccountINDData = "Individual - Residents"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    AccountINDData = "Individual - Non Residents"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 4 Then
                    AccountINDData = "Co-operative Society"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    AccountINDData = "Govt. Body"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 6 Then
                    AccountINDData = "Foreign Company"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 7 Then
                    AccountINDData = "Body of Individuals"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 8 Then
                    AccountINDData = "Association of Persons"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 9 Then
                    AccountINDData = "Hindu Undivided Family"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 10 Then
                    AccountINDData = "Trust"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 11 Then
                    ' 11 is the last mapped code. Any higher value falls through the chain
                    ' unchanged.
                    AccountINDData = "Others"
                End If
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Gives the same category names as Party_Payee_Catogery, but for the account on the TRAN2
    ''' line. For example, V36 = 0 gives Choose index 1, which yields "Domestic Company".
    ''' </summary>
    Function Account_Payee_Catogery(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String = "SELECT V36 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Account_Payee_Catogery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Maps V36 to the same category names as Party_Payee_Catogery. Any other number
                ' leaves the result as "". CDbl throws if the stored value is not numeric.
                AccountINDData = If(Choose(CDbl(KP_DBFY_Rs.Fields(0).Value) + 1, "Domestic Company", "Partnership Firm", "Individual - Residents", "Individual - Non Residents", "Co-operative Society", "Govt. Body", "Foreign Company", "Body of Individuals", "Association of Persons", "Hindu Undivided Family", "Trust", "Others"), "")
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns T36 for the voucher's party. TMPSRNO is ignored.
    ''' </summary>
    Function Party_Bank_Name(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String = "SELECT T36 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Party_Bank_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns T36 for the account on the given voucher line.
    ''' </summary>
    Function Account_Bank_Name(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String = "SELECT T36 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Account_Bank_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns T37 for the voucher's party.
    ''' </summary>
    Function Party_Bank_Account_Number(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String = "SELECT T37 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Party_Bank_Account_Number = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns T37 for the account on the given voucher line.
    ''' </summary>
    Function Account_Bank_Account_Number(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        ' VCHCODE and srno appear in reverse order compared with the other account queries. This
        ' has no effect on which rows match.
        Dim SQLString As String = "SELECT T37 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and  VCHCODE=" & TMPVCHCODE & " and srno=" & TMPSRNO & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Account_Bank_Account_Number = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns T38 for the voucher's party.
    ''' </summary>
    Function Party_Bank_Branch(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String = "SELECT T38 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Party_Bank_Branch = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns T38 for the account on the given voucher line.
    ''' </summary>
    Function Account_Bank_Branch(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        ' Like every other account lookup in this class, this one matches TRAN2 lines with
        ' trantype=0.
        Dim SQLString As String = "SELECT T38 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Account_Bank_Branch = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns T39 for the voucher's party.
    ''' </summary>
    Function Party_Bank_IFSC_Code(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String = "SELECT T39 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Party_Bank_IFSC_Code = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns T39 for the account on the given voucher line.
    ''' </summary>
    Function Account_Bank_IFSC_Code(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String = "SELECT T39 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2  WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Account_Bank_IFSC_Code = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Returns one of the twenty optional fields T51 to T70 of the voucher's party, using TMPSRNO
    ''' only to choose the column and not to filter rows.
    ''' </summary>
    Function Party_Optional_Field(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String
        Dim Column As String = "T51"
        ' Column is T(50 + srno), so srno 1 gives T51, srno 7 gives T57 and srno 20 gives T70. For
        ' 0, a negative value or anything above 20, the default T51 is never used, because the
        ' Else branch builds a different query.
        If TMPSRNO > 0 And TMPSRNO <= 20 Then Column = "T" & (50 + TMPSRNO)
        If TMPSRNO > 0 And TMPSRNO <= 20 Then
            ' The party is still taken from TRAN1.V1 of the whole voucher, so lines with different
            ' srno values differ only in which column is read.
            SQLString = "SELECT " & Column & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        Else
            ' For an srno outside 1 to 20, all twenty fields are joined in the query itself with "
            ' ; " between them, and the result is read as the single first column.
            SQLString = "SELECT T51 & ' ; ' & T52 & ' ; ' & T53& ' ; ' & T54& ' ; ' & T55& ' ; ' & T56& ' ; ' & T57& ' ; ' & T58& ' ; ' & T59& ' ; ' & T60& ' ; ' & T61& ' ; ' & T62& ' ; ' & T63& ' ; ' & T64& ' ; ' & T65& ' ; ' & T66& ' ; ' & T67& ' ; ' & T68& ' ; ' & T69& ' ; ' & T70  FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        End If
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Party_Optional_Field = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    Function Account_Optional_Field(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String
        Dim Column As String = "T51"
        ' Uses the same column rule as Party_Optional_Field: srno 1 to 20 maps to T51 to T70.
        If TMPSRNO > 0 And TMPSRNO <= 20 Then Column = "T" & (50 + TMPSRNO)
        If TMPSRNO > 0 And TMPSRNO <= 20 Then
            SQLString = "SELECT " & Column & " FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and VCHCODE=" & TMPVCHCODE & ") "
        Else
            ' An out-of-range srno is still used in the TRAN2 filter, so the joined string comes
            ' back only if a line with that srno exists. For example, srno 0 needs a TRAN2 row
            ' with srno=0 and trantype=0.
            SQLString = "SELECT T51 & ' ; ' & T52 & ' ; ' & T53& ' ; ' & T54& ' ; ' & T55& ' ; ' & T56& ' ; ' & T57& ' ; ' & T58& ' ; ' & T59& ' ; ' & T60& ' ; ' & T61& ' ; ' & T62& ' ; ' & T63& ' ; ' & T64& ' ; ' & T65& ' ; ' & T66& ' ; ' & T67& ' ; ' & T68& ' ; ' & T69& ' ; ' & T70  FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and  VCHCODE=" & TMPVCHCODE & ") "
        End If
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Account_Optional_Field = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
    ''' <summary>
    ''' Always returns T51 of the voucher's party and ignores TMPSRNO. This is the same as calling
    ''' Party_Optional_Field with srno 1.
    ''' </summary>
    Function Party_Optional_Field1(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim AccountINDData As String = ""
        Dim SQLString As String
        SQLString = "SELECT t51 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLString, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Party_Optional_Field1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                AccountINDData = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return AccountINDData
    End Function
End Class
