' Party_Optional_FieldN reads column t(50+N) of a MASTER1 record found through the TRAN1 rows of a
' voucher code, and Account_Optional_FieldN reads the same column range through the TRAN2 rows
' with trantype 0 and a given srno; each result comes back as a string. Every function follows the
' same steps: build the SELECT text, close the shared KP_DBFY_Rs if it is open, reopen it on
' GlobalConntion.KP_DBFY_Conn, then read the first field of the current record. Because KP_DBFY_Rs
' is shared, each call replaces what the previous lookup left in it, so callers must use a result
' before making the next call. A missing row or a NULL column yields an empty string instead of an
' error.
Partial Public Class PrintFuntions


    ''' <summary>
    ''' Reads column t52 (2 + 50), so a caller asking for optional field 2 of voucher 1234 gets t52
    ''' of the MASTER1 record whose CODE appears as V1 on voucher 1234's TRAN1 rows.
    ''' </summary>
    Function Party_Optional_Field2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        ' The subquery collects V1 from every TRAN1 row with this VCHCODE, and IN matches any of
        ' them, so several MASTER1 records can come back when those rows carry different V1 codes;
        ' the Long value is joined into the text as plain digits.
        Dim cmd_rs4 As String = "SELECT t52 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        ' State 1 is ADO's adStateOpen; Open on a recordset that is already open raises an error,
        ' so the shared recordset is closed first, which also drops the rows of whichever lookup
        ' used it last.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The shared connection must already be open before this call, since the function opens
        ' only the recordset and never the connection.
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        ' A result with no rows skips the read entirely, so temp1 keeps its starting empty string.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the current record is read, which right after Open is the first one, so when
            ' the IN clause matches several codes the rest are ignored; a DBNull value also leaves
            ' the empty string in place.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        ' The caller cannot tell "no matching record" from "column was NULL", because both return
        ' an empty string.
        Return temp1
    End Function

    ''' <summary>
    ''' Same steps as field 2, reading t53; a voucher whose TRAN1 rows all point to one master code
    ''' returns exactly that record's t53 text.
    ''' </summary>
    Function Party_Optional_Field3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t53 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        ' Closing here releases the rows left by the previous call, so a value read earlier must
        ' already have been copied out.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 4 maps to t54, following the same rule: field number plus 50 gives the MASTER1 column.
    ''' </summary>
    Function Party_Optional_Field4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t54 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The value is assigned to the String result, so a non-text column comes back as its
            ' string form.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 5 maps to t55, with the same empty-string result when the voucher has no TRAN1 row or
    ''' the master record has no value.
    ''' </summary>
    Function Party_Optional_Field5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t55 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 6 maps to t56; this shares KP_DBFY_Rs with every other lookup here, so calls cannot
    ''' overlap.
    ''' </summary>
    Function Party_Optional_Field6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t56 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 7 maps to t57 through the same TRAN1 V1 lookup.
    ''' </summary>
    Function Party_Optional_Field7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t57 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 8 maps to t58.
    ''' </summary>
    Function Party_Optional_Field8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t58 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 9 maps to t59.
    ''' </summary>
    Function Party_Optional_Field9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t59 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 10 maps to t60, so the two-digit field numbers continue the same offset: 10 + 50 = 60.
    ''' </summary>
    Function Party_Optional_Field10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t60 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 11 maps to t61.
    ''' </summary>
    Function Party_Optional_Field11(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t61 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 12 maps to t62.
    ''' </summary>
    Function Party_Optional_Field12(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t62 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 13 maps to t63.
    ''' </summary>
    Function Party_Optional_Field13(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t63 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 14 maps to t64.
    ''' </summary>
    Function Party_Optional_Field14(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t64 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 15 maps to t65.
    ''' </summary>
    Function Party_Optional_Field15(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t65 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 16 maps to t66.
    ''' </summary>
    Function Party_Optional_Field16(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t66 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 17 maps to t67.
    ''' </summary>
    Function Party_Optional_Field17(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t67 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 18 maps to t68.
    ''' </summary>
    Function Party_Optional_Field18(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t68 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Field 19 maps to t69.
    ''' </summary>
    Function Party_Optional_Field19(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t69 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function
    ''' <summary>
    ''' Field 20 maps to t70, the highest party column read here; the party series starts at field
    ''' 2, so t51 is read only by Account_Optional_Field1.
    ''' </summary>
    Function Party_Optional_Field20(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t70 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

    ''' <summary>
    ''' Account lookups find the master code through TRAN2 instead of TRAN1, and filter by both
    ''' trantype 0 and the given srno. For example, VCHCODE 1234 with TMPSRNO 3 reads t51 of the
    ''' MASTER1 record named by mastercode1 on the trantype-0 TRAN2 row(s) of voucher 1234 whose
    ''' srno is 3.
    ''' </summary>
    Function Account_Optional_Field1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        ' Both Long parameters are joined into the SQL text as digits; rows with any trantype
        ' other than 0 never match, so the result is empty for them.
        Dim cmd_rs4 As String = "SELECT t51 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' As with the party lookups, only the first returned record counts, and a NULL t51
            ' returns an empty string.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function
    ''' <summary>
    ''' Account field 2 reads t52, the same MASTER1 column as Party_Optional_Field2, but for the
    ''' master code on the chosen TRAN2 row instead of the voucher's TRAN1 V1.
    ''' </summary>
    Function Account_Optional_Field2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        ' A different srno on the same voucher can select a different master record, so the result
        ' depends on both arguments.
        Dim cmd_rs4 As String = "SELECT t52 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function
    ''' <summary>
    ''' Account field 3 reads t53 through the trantype-0 TRAN2 row with the given srno and voucher
    ''' code.
    ''' </summary>
    Function Account_Optional_Field3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t53 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "
        ' Reopening the shared recordset here replaces any rows a party lookup left behind, so the
        ' two series cannot be read side by side.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function
    ''' <summary>
    ''' Account field 4 reads t54, the last account column in this set; account fields follow the
    ''' same field-number-plus-50 rule as the party fields.
    ''' </summary>
    Function Account_Optional_Field4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim temp1 As String = ""
        Dim cmd_rs4 As String = "SELECT t54 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd_rs4, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TEMP As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A missing TRAN2 row, a missing master record and a NULL t54 all end in the
            ' empty-string result.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then temp1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return temp1
    End Function

End Class
