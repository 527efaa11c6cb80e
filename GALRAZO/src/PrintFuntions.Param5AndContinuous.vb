' Builds print-layout text for the fifth item parameter and for a one-line-per-row "continuous"
' summary of item parameters and quantities, all read from itemparameterdetails for one voucher
' (vchcode) and item serial number (itemsrno). Every function runs its queries through the shared
' KP_DBFY_Rs recordset on KP_DBFY_Conn, closing it first if it is still open, so one call ends any
' position a caller held in that recordset. The per-parameter functions return one
' "{SET_LEFT,*}{TEXT,...,40,L}" line per detail row, while Param_Continuous joins each row's
' parameters and quantities into an 80-wide line. Parameter codes become display text through
' MasterParameterCode2Name or MasterParameterCode2Alias.
Imports System.Data.SqlClient
Imports GALRAZO.GlobalConntion

Partial Public Class PrintFuntions

#Region "Params_Continue"
    ''' <summary>
    ''' Returns one 40-wide left-aligned TEXT line per detail row, holding the name mapped from the
    ''' row's Para4 code, or an empty TEXT line when Para4 is null.
    ''' </summary>
    Function Param4_Value_Continue(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64, Optional ByVal ParaSrno As Int64 = 1) As String
        Dim PrtN As String = ""
        Dim tmpSQL As String = ("select Para4 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "")
        ' A State of 1 means the recordset is open, and it must be closed before Open can be
        ' called again on it.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Param4_Value_Continue = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PrtN = PrtN & "{SET_LEFT,*}{TEXT," & MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value) & ",40,L}" & vbCrLf
                ' Null rows still produce an empty line, so the number of output lines equals the
                ' number of detail rows and stays aligned with the other per-parameter columns.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PrtN = PrtN & "{SET_LEFT,*}{TEXT,,40,L}" & vbCrLf
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Param4_Value_Continue = PrtN

    End Function
    ''' <summary>
    ''' Returns the caption configured as p5 in parameterconfig for this item's parent group, or the
    ''' caption in the itemgrpcode -1 row when the group has no V11 setting.
    ''' </summary>
    Function Param5_Name(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64, Optional ByVal ParaSrno As Int64 = 1) As String
        Dim PrtN As String = ""
        Dim i As Integer = 0
        ' Finds V11 on the parent group of each item in the detail rows; only the first row
        ' returned is read.
        Dim tmpSQL As String = ("select V11 from master1 where code in (select parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  )) ")
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then i = KP_DBFY_Rs.Fields(0).Value
        End If
        ' For example, if V11 is null or 0, i stays 0 and the caption comes from the itemgrpcode
        ' -1 row; any other value switches to the group's own parameterconfig row.
        If i = 0 Then
            tmpSQL = "select p5 from parameterconfig where itemgrpcode=-1 "
        Else
            tmpSQL = ("select p5 from parameterconfig where itemgrpcode in (select parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  )) ")
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' An empty result leaves PrtN as "", so the function returns an empty caption instead of
        ' failing.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PrtN = KP_DBFY_Rs.Fields(0).Value
        End If
        Param5_Name = PrtN
    End Function
    ''' <summary>
    ''' Works like Param5_Value_Continue, except that each Para5 code is turned into display text
    ''' with MasterParameterCode2Alias instead of the name lookup.
    ''' </summary>
    Function Param5_Alias_Continue(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64, Optional ByVal ParaSrno As Int64 = 1) As String
        Dim PrtN As String = ""
        Dim tmpSQL As String = ("select Para5 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   ")
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Param5_Alias_Continue = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PrtN = PrtN & "{SET_LEFT,*}{TEXT," & MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value) & ",40,L}" & vbCrLf
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PrtN = PrtN & "{SET_LEFT,*}{TEXT,,40,L}" & vbCrLf
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Param5_Alias_Continue = PrtN

    End Function
    ''' <summary>
    ''' Returns one 40-wide TEXT line per detail row with the name mapped from Para5, and a blank
    ''' TEXT line for null values, so its lines match those of Param5_Alias_Continue row for row.
    ''' </summary>
    Function Param5_Value_Continue(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64, Optional ByVal ParaSrno As Int64 = 1) As String
        Dim PrtN As String = ""
        Dim tmpSQL As String = ("select Para5 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   ")
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Param5_Value_Continue = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PrtN = PrtN & "{SET_LEFT,*}{TEXT," & MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value) & ",40,L}" & vbCrLf
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PrtN = PrtN & "{SET_LEFT,*}{TEXT,,40,L}" & vbCrLf
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Param5_Value_Continue = PrtN
    End Function
    ''' <summary>
    ''' Builds one 80-wide TEXT line per detail row by joining the names of the first "no"
    ''' parameters with " , " and then appending the main, alternate and sub quantities with their
    ''' unit names.
    ''' </summary>
    Function Param_Continuous(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Dim qty As Boolean, subQ As Boolean, no As Integer
        Dim tmpSQL As String, dt As New ADODB.Recordset
        Param_Continuous = ""
        ' V25 gives the default number of parameters, and b57 and b58 switch on printing of the
        ' alternate and sub quantities.
        tmpSQL = "Select V25,v26,b57,b58,v50 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' With no configuration row, no stays 0, so no parameter names are printed, and qty and
        ' subQ stay False, so only the main quantity can appear.
        If KP_DBFY_Rs.RecordCount > 0 Then
            no = KP_DBFY_Rs.Fields("V25").Value : qty = KP_DBFY_Rs.Fields("b57").Value : subQ = KP_DBFY_Rs.Fields("b58").Value
        End If

        ' pno is the NumberOfParameter of the first parameterconfig row for the item's parent
        ' group; it is read as the override count checked below.
        tmpSQL = "select code, B7,V11,(SELECT top 1 NumberOfParameter FROM ParameterConfig where ItemGrpCode = m.code) as pno from master1 as m where m.code in (select Parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "))"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' When the item's parent group has V11 = 1 and a parameter count, that group's own count
            ' replaces the default. Only the first group row is read.
            If Not IsDBNull(KP_DBFY_Rs.Fields("V11").Value) AndAlso KP_DBFY_Rs.Fields("V11").Value = 1 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields("pno").Value) Then
                no = KP_DBFY_Rs.Fields("pno").Value
            End If
        End If

        Dim Rtrn As String = ""
        tmpSQL = "select BCN,LotNo,BatchNo,Para1,Para2,Para3,Para4,Para5,MRP,SalePrice1,SalePrice2,SalePrice3,MainQty,"
        tmpSQL = tmpSQL & "AltQty,SubQty,V4,V5,TrackingID,vchtype,itemcode"
        ' The mu, au and su columns look up unit names through the item's master1 v1, v4 and v8
        ' codes, which are printed after the main, alternate and sub quantities.
        tmpSQL = tmpSQL & ", (select m1.name from master1 as m1 where m1.code = (select v1 from master1 where code=itemparameterdetails.itemcode)) AS mu"
        tmpSQL = tmpSQL & ", (select m1.name from master1 as m1 where m1.code = (select v4 from master1 where code=itemparameterdetails.itemcode)) AS au"
        tmpSQL = tmpSQL & ", (select m1.name from master1 as m1 where m1.code = (select v8 from master1 where code=itemparameterdetails.itemcode)) AS su"
        tmpSQL = tmpSQL & " from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim s As String = ""

        Dim PrtN As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                ' The text built for the previous row is written out at the top of the next pass;
                ' on the first pass s is still empty, so nothing is written.
                If Len(Trim(s)) > 0 Then PrtN = PrtN & "{SET_LEFT,*}{TEXT," & s & ",80,L}" & vbCrLf
                s = ""
                ' Only counts 1 to 5 print parameter names; any other value of no skips straight
                ' to the quantities.
                If no = 1 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value)
                ElseIf no = 2 Then
                    ' Each parameter except the last one in the chosen count carries a trailing "
                    ' , " separator; a null parameter adds nothing, so its separator is not added
                    ' either.
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value)
                    End If
                ElseIf no = 3 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value)
                    End If
                ElseIf no = 4 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para4").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para4").Value)
                    End If
                ElseIf no = 5 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para4").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para4").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para5").Value) Then
                        s = s & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para5").Value)
                    End If
                End If
                ' A null or zero main quantity is left out of the line entirely.
                If Not IsDBNull(KP_DBFY_Rs.Fields("MainQty").Value) Then
                    If KP_DBFY_Rs.Fields("MainQty").Value <> 0 Then
                        ' For vchtype 9, 11, 12 or 26 the stored quantity is multiplied by -1
                        ' before formatting, so a stored -5 is passed as 5 and a stored 5 as -5.
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            ' With two decimals requested, a row with Para1 "Red" and MainQty 3 in
                            ' unit "Pcs" would read roughly "Red , 3.00 Pcs".
                            s = s & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("MainQty").Value * -1, 2) & " " & KP_DBFY_Rs.Fields("mu").Value
                        Else
                            s = s & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("MainQty").Value, 2) & " " & KP_DBFY_Rs.Fields("mu").Value
                        End If
                    End If
                End If
                ' The alternate quantity is added only when b57 was true, and only when the value
                ' is non-null and non-zero.
                If Not IsDBNull(KP_DBFY_Rs.Fields("AltQty").Value) And qty = True Then
                    If KP_DBFY_Rs.Fields("AltQty").Value <> 0 Then
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            s = s & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("AltQty").Value * -1, 2) & " " & KP_DBFY_Rs.Fields("au").Value
                        Else
                            s = s & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("AltQty").Value, 2) & " " & KP_DBFY_Rs.Fields("au").Value
                        End If
                    End If
                End If
                ' The sub quantity follows the same rules as the alternate quantity, but uses the
                ' b58 flag and the su unit name.
                If Not IsDBNull(KP_DBFY_Rs.Fields("SubQty").Value) And subQ = True Then
                    If KP_DBFY_Rs.Fields("SubQty").Value <> 0 Then
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            s = s & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SubQty").Value * -1, 2) & " " & KP_DBFY_Rs.Fields("su").Value
                        Else
                            s = s & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SubQty").Value, 2) & " " & KP_DBFY_Rs.Fields("su").Value
                        End If
                    End If
                End If

                ' The finished s for this row stays pending until the next pass or the final flush
                ' below writes it out.
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        ' Writes out the last row's text, which the loop never reaches because the flush happens
        ' at the start of each pass.
        If Len(Trim(s)) > 0 Then PrtN = PrtN & "{SET_LEFT,*}{TEXT," & s & ",80,L}" & vbCrLf

        ' If there are no detail rows, or every row built blank text, the result is an empty
        ' string.
        Param_Continuous = PrtN
    End Function

#End Region

End Class
