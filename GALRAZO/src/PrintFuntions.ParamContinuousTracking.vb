' Builds the printable parameter text for one voucher line item, one markup line per stored
' parameter row. Settings rows in Configuration2 choose how many parameter columns to print and
' whether tracking IDs and alternate and sub quantities appear. The item's parent group may then
' override the parameter count. The detail rows are then walked and each becomes a comma-joined
' line wrapped in {SET_LEFT,*}{TEXT,...,80,L}. Every query reuses KP_DBFY_Rs on KP_DBFY_Conn, so
' each step closes the previous result before opening the next, and the settings must be read
' before the detail loop.
Imports ADODB
Imports GALRAZO.GlobalConntion

Partial Public Class PrintFuntions

    ''' <summary>
    ''' TMPVCHCODE and TMPSRNO select the voucher and the item line within it, and are concatenated
    ''' straight into the SQL text. The result is an empty string when there are no detail rows or
    ''' every row renders blank.
    ''' </summary>
    Public Function Param_Continuous_With_Tracking(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        ' Holds how many of Para1 to Para5 to print, from 1 to 5. Any other value, including the
        ' default 0 when no settings row exists, prints no Para values at all.
        Dim Para_flag As Integer
        Dim show_AltParam As Boolean
        Dim show_SubParam As Boolean
        Dim ShowTracking As Boolean

        Dim Param_String As String = ""
        ' Of this row, only V25 (parameter count), b57 (show AltQty) and b58 (show SubQty) are
        ' read below.
        Dim StrSQL As String = "Select V25,v26,b57,b58,v50 FROM Configuration2 where masterCode = 6 and MasterType = 6"

        Dim RECCHK As New ADODB.Recordset
        ' A State of 1 means the recordset is still open from earlier use, and ADO will not reopen
        ' a recordset that is already open, so it is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        ' When the settings row is missing, the flags keep their defaults of 0 and False, so only
        ' the quantities print.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Para_flag = KP_DBFY_Rs.Fields("V25").Value
            show_AltParam = KP_DBFY_Rs.Fields("b57").Value
            show_SubParam = KP_DBFY_Rs.Fields("b58").Value
        End If
        ' The tracking flag comes from a different settings row, the one with MasterType 3.
        StrSQL = "Select B9 FROM Configuration2 where masterCode = 6 and MasterType = 3"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            ShowTracking = KP_DBFY_Rs.Fields("B9").Value
        End If


        ' Finds the parent group of the items on this line and, through pno, the first
        ' NumberOfParameter configured for that group in ParameterConfig.
        StrSQL = "select code, B7,V11,(SELECT top 1 NumberOfParameter FROM ParameterConfig where ItemGrpCode = m.code) as pno from master1 as m where m.code in (select Parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "))"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the first returned group is checked. Its count replaces the global one only
            ' when V11 is 1 and pno is not null. For example, V25 = 2 with a group pno of 4 prints
            ' four parameters.
            If KP_DBFY_Rs.Fields("V11").Value = 1 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields("pno").Value) Then
                Para_flag = KP_DBFY_Rs.Fields("pno").Value
            End If
        End If

        Dim StrPara As String = "select BCN,LotNo,BatchNo,Para1,Para2,Para3,Para4,Para5,MRP,SalePrice1,SalePrice2,SalePrice3,MainQty," _
                              & "AltQty,SubQty,V4,V5,TrackingID,vchtype from itemparameterdetails where vchcode=" & TMPVCHCODE _
                              & " and itemsrno=" & TMPSRNO & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        ' From here on, KP_DBFY_Rs holds the detail rows, so the settings values must already be
        ' copied into locals.
        KP_DBFY_Rs.Open(StrPara, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Param_Line_Str As String = ""
        Param_String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Each pass first flushes the line built on the previous pass and then builds a new
            ' one. The line for the last row is therefore emitted after the loop ends.
            Do Until KP_DBFY_Rs.EOF
                ' A line that is empty or only whitespace is dropped instead of producing an empty
                ' TEXT entry.
                If Len(Trim(Param_Line_Str)) > 0 Then
                    Param_String = Param_String & "{SET_LEFT,*}{TEXT," & Param_Line_Str & ",80,L}" & vbCrLf
                End If

                Param_Line_Str = ""

                ' The tracking ID leads the line, followed by a separator, but only when B9
                ' enabled tracking.
                If IsDBNull(KP_DBFY_Rs.Fields("TrackingID").Value) = False And ShowTracking = True Then
                    Param_Line_Str = Param_Line_Str & KP_DBFY_Rs.Fields("TrackingID").Value & " , "
                End If

                ' Every parameter but the last in the chosen count adds a trailing " , ". Codes
                ' are turned into names through MasterParameterCode2Name. For example, a count of
                ' 3 with all three set gives "Name1 , Name2 , Name3".
                If Para_flag = 1 Then
                    If IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value)
                    End If
                ElseIf Para_flag = 2 Then
                    If IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value)
                    End If
                ElseIf Para_flag = 3 Then
                    If IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value)
                    End If
                ElseIf Para_flag = 4 Then
                    If IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para4").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para4").Value)
                    End If
                ElseIf Para_flag = 5 Then
                    If IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para4").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para4").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para5").Value) = False Then
                        Param_Line_Str = Param_Line_Str & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para5").Value)
                    End If
                End If
                '---------------------------------------------------------------
                If IsDBNull(KP_DBFY_Rs.Fields("MainQty").Value) = False Then
                    ' Zero quantities are skipped, so only non-zero amounts add a " , value" part.
                    If KP_DBFY_Rs.Fields("MainQty").Value <> 0 Then
                        ' For vchtype 9, 11, 12 and 26, the stored quantity is negated before
                        ' formatting. For example, a stored -5 is passed as 5 to
                        ' NumToWords.KPCurrencyFormat with 2 as its second argument.
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            Param_Line_Str = Param_Line_Str & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("MainQty").Value * -1, 2)
                        Else
                            Param_Line_Str = Param_Line_Str & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("MainQty").Value, 2)
                        End If
                    End If
                End If
                ' The alternate quantity uses the same sign rule but appears only when b57 enabled
                ' it.
                If IsDBNull(KP_DBFY_Rs.Fields("AltQty").Value) = False And show_AltParam = True Then
                    If KP_DBFY_Rs.Fields("AltQty").Value <> 0 Then
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            Param_Line_Str = Param_Line_Str & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("AltQty").Value * -1, 2)
                        Else
                            Param_Line_Str = Param_Line_Str & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("AltQty").Value, 2)
                        End If
                    End If
                End If
                ' The sub quantity follows the same pattern as the alternate quantity, gated by
                ' b58.
                If IsDBNull(KP_DBFY_Rs.Fields("SubQty").Value) = False And show_SubParam = True Then
                    If KP_DBFY_Rs.Fields("SubQty").Value <> 0 Then
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            Param_Line_Str = Param_Line_Str & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SubQty").Value * -1, 2)
                        Else
                            Param_Line_Str = Param_Line_Str & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SubQty").Value, 2)
                        End If
                    End If
                End If

                '---------------------------------------------------------------

                KP_DBFY_Rs.MoveNext()

            Loop
        End If

        ' Emits the line built for the final row, which the loop itself never flushes.
        If Len(Trim(Param_Line_Str)) > 0 Then
            Param_String = Param_String & "{SET_LEFT,*}{TEXT," & Param_Line_Str & ",80,L}" & vbCrLf
        End If
        ' Each emitted line ends with vbCrLf, so the caller receives one markup line per non-empty
        ' row.
        Return Param_String

    End Function

End Class
