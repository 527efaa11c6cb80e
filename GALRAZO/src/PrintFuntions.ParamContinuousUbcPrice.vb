' Builds printer markup for the parameter rows stored against one item line of one voucher, giving
' one "{SET_LEFT,*}{TEXT,...,80,L}" line per row of itemparameterdetails.
' Param_Continuous_With_UBC_Price first reads two Configuration2 rows and the item's parent-group
' master row into local flags. It then walks the detail rows and joins the enabled fields with " ,
' ". Parameter codes pass through MasterParameterCode2Name and numbers through KPCurrencyFormat
' before they are joined. Every query reuses the shared GlobalConntion.KP_DBFY_Rs recordset, which
' is closed if open before each reopen and is left open on return, so a caller must not rely on
' its earlier contents surviving the call.
Partial Public Class PrintFuntions


    Function Param_Continuous_With_UBC_Price(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' All flags start at False or 0, and they keep those values when a configuration row is
        ' missing. In that case no parameters, no sale prices and none of the gated fields print.
        Dim SaleInvRateDisp As String, Sale_main_Sub_Disp As Integer, Sale_main_Param_Disp As Integer, ShowMRP As Boolean
        Dim showIsQty As Boolean, showSrQty As Integer, showisAltuom As Boolean
        Dim showSrAltQty As Boolean, showbrrate As Boolean, param_disp As Boolean
        Dim str1 As String, Str_work As String
        Param_Continuous_With_UBC_Price = ""
        ' MasterType 6 supplies V25 as the count of Para columns, V26 as the count of SalePrice
        ' columns, b57 (stored in ShowMRP), b58 (stored in showSrAltQty) and v50 (stored in
        ' showSrQty). Follow the assignments below rather than the variable names, because b57
        ' ends up gating AltQty, not MRP.
        str1 = "Select V25,v26,b57,b58,v50 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        Dim rsc As New ADODB.Recordset
        ' State 1 means the recordset is open. The shared recordset has to be closed before Open
        ' can be called on it again, so the same guard comes before each of the four queries.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(str1, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' Only the first matching row is read. If nothing matches, the declaration defaults
        ' remain.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            Sale_main_Sub_Disp = GlobalConntion.KP_DBFY_Rs.Fields("V26").Value
            Sale_main_Param_Disp = GlobalConntion.KP_DBFY_Rs.Fields("V25").Value
            ShowMRP = GlobalConntion.KP_DBFY_Rs.Fields("b57").Value
            showSrAltQty = GlobalConntion.KP_DBFY_Rs.Fields("b58").Value
            showSrQty = GlobalConntion.KP_DBFY_Rs.Fields("v50").Value
        End If
        ' MasterType 5 supplies B61, which gates V4 and V5; B62, which gates the sale prices; B63,
        ' which gates MRP; and b69, which enables the BCN or BatchNo prefix.
        str1 = "Select B61,B62,B63,b69,B72 FROM Configuration2 where masterCode = 6 and MasterType = 5"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(str1, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            showisAltuom = GlobalConntion.KP_DBFY_Rs.Fields("B63").Value
            param_disp = GlobalConntion.KP_DBFY_Rs.Fields("B61").Value
            showbrrate = GlobalConntion.KP_DBFY_Rs.Fields("B62").Value
            showIsQty = GlobalConntion.KP_DBFY_Rs.Fields("b69").Value
        End If

        ' Finds the parent group of each item referenced by this voucher line's detail rows. The
        ' query also takes pno from the first ParameterConfig row for that group.
        Str_work = "select code, B7,V11,(SELECT top 1 NumberOfParameter FROM ParameterConfig where ItemGrpCode = m.code) as pno" & _
                            " from master1 as m where m.code in (select Parentgrp from master1 where code in " & _
                            "(select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "))"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str_work, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' Only the first group row is used. If the detail rows point at items in different groups,
        ' whichever group the recordset returns first decides the overrides.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' A group with V11 = 1 and a non-null pno replaces the configured parameter count. For
            ' example, V25 = 2 with pno = 4 prints Para1 through Para4. Otherwise the
            ' configuration value stands.
            If GlobalConntion.KP_DBFY_Rs.Fields("V11").Value = 1 AndAlso Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("pno").Value) Then
                Sale_main_Param_Disp = GlobalConntion.KP_DBFY_Rs.Fields("pno").Value
            End If
            ' B7 overwrites the b69 setting whenever a group row exists, so b69 only decides the
            ' prefix for items that have no parent-group row.
            showIsQty = GlobalConntion.KP_DBFY_Rs.Fields("B7").Value
        End If
        ' Each detail row becomes one printed text, built in this fixed order: prefix, parameters,
        ' MRP, sale prices, MainQty, AltQty, SubQty, V4, V5. Example: BCN 1001 with the prefix on,
        ' count 2 with Para1 and Para2 set, MRP 250 with B63 on, and MainQty 3 on vchtype 9 gives
        ' "1001 , name1 , name2 , " then the formatted 250 and the formatted -3.
        str1 = "select BCN,LotNo,BatchNo,Para1,Para2,Para3,Para4,Para5,MRP,SalePrice1,SalePrice2,SalePrice3,MainQty,"
        str1 = str1 & "AltQty,SubQty,V4,V5,TrackingID,vchtype from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(str1, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SaleInvRateDisp = ""
        Param_Continuous_With_UBC_Price = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' Output lags one row behind the loop. Each pass emits the text built in the previous
            ' pass, and the last row is emitted after the loop. With rows A and B: pass one emits
            ' nothing and builds A; pass two emits A and builds B; the check after the loop emits
            ' B.
            Do While Not GlobalConntion.KP_DBFY_Rs.EOF
                ' Text that is empty or only spaces is dropped, so a row whose fields are all
                ' null, zero or disabled adds no line.
                If Len(Trim(SaleInvRateDisp)) > 0 Then
                    Param_Continuous_With_UBC_Price = Param_Continuous_With_UBC_Price & "{SET_LEFT,*}{TEXT," & SaleInvRateDisp & ",80,L}" & vbCrLf
                End If
                SaleInvRateDisp = ""
                ' showSrQty chooses the prefix: 0 shows BCN, 1 shows BatchNo, and any other value
                ' shows neither. Both prefixes end with " , " so the next field follows a
                ' separator.
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("BCN").Value) And showIsQty And showSrQty = 0 Then
                    SaleInvRateDisp = SaleInvRateDisp & "" & GlobalConntion.KP_DBFY_Rs.Fields("BCN").Value & " , "
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("BatchNo").Value) And showIsQty And showSrQty = 1 Then
                    SaleInvRateDisp = SaleInvRateDisp & GlobalConntion.KP_DBFY_Rs.Fields("BatchNo").Value & " , "
                End If

                ' The column sets are cumulative: each higher count prints the same Para columns
                ' as the lower one plus one more. Columns are joined by " , " with no separator
                ' after the last. A count of 0 or above 5 prints no parameters, and null columns
                ' are skipped without a placeholder.
                If Sale_main_Param_Disp = 1 Then
                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value)
                    End If
                ElseIf Sale_main_Param_Disp = 2 Then
                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value)
                    End If

                ElseIf Sale_main_Param_Disp = 3 Then
                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If

                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value)
                    End If
                ElseIf Sale_main_Param_Disp = 4 Then
                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If

                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If

                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value)
                    End If
                ElseIf Sale_main_Param_Disp = 5 Then
                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If

                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If

                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value) & " , "
                    End If

                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para5").Value) = False Then
                        SaleInvRateDisp = SaleInvRateDisp & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para5").Value)
                    End If
                End If

                ' MRP is appended only when it is non-null and non-zero and the B63 flag is on.
                ' This and every numeric field below supplies its own leading " , " separator.
                If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("MRP").Value) = False And showisAltuom = True Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("MRP").Value <> 0 Then
                        SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("MRP").Value, 2)
                    End If
                End If

                ' The B62 flag switches all sale prices on or off together.
                If showbrrate = True Then

                    ' Sale_main_Sub_Disp is cumulative. 1 prints SalePrice1, 2 adds SalePrice2,
                    ' and 3 adds SalePrice3, skipping any price that is null or zero. Any other
                    ' value prints no price.
                    If Sale_main_Sub_Disp = 1 Then
                        If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value) = False Then
                            If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then
                                SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value, 2)
                            End If
                        End If
                    ElseIf Sale_main_Sub_Disp = 2 Then
                        If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value) = False Then
                            If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then
                                SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value, 2)
                            End If
                        End If
                        If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value) = False Then
                            If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value <> 0 Then
                                SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value, 2)
                            End If
                        End If

                    ElseIf Sale_main_Sub_Disp = 3 Then
                        If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value) = False Then
                            If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then
                                SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value, 2)
                            End If
                        End If
                        If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value) = False Then
                            If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value <> 0 Then
                                SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value, 2)
                            End If
                        End If
                        If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice3").Value) = False Then
                            If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice3").Value <> 0 Then
                                SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice3").Value, 2)
                            End If
                        End If
                    End If
                End If

                ' MainQty prints whenever it is non-null and non-zero, and no configuration flag
                ' controls it.
                If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value) = False Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value <> 0 Then
                        ' For vchtype 9, 11, 12 or 26 the stored value is negated before
                        ' formatting, so a stored -3 reaches KPCurrencyFormat as 3. Every other
                        ' vchtype passes the value unchanged. The same four-value test recurs for
                        ' AltQty, SubQty and V5.
                        If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or _
                        GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value * -1, 2)
                        Else
                            SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value, 2)
                        End If
                    End If
                End If

                ' AltQty is gated by the b57 value held in ShowMRP and follows the same vchtype
                ' sign rule.
                If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value) = False And ShowMRP = True Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value <> 0 Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or _
                        GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value * -1, 2)
                        Else
                            SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value, 2)
                        End If
                    End If

                End If
                ' SubQty is gated by the b58 value held in showSrAltQty and follows the same sign
                ' rule.
                If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value) = False And showSrAltQty = True Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value <> 0 Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or _
                        GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value * -1, 2)
                        Else
                            SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value, 2)
                        End If
                    End If
                End If


                ' With the B61 flag on, V4 is appended as stored and is never negated, while V5
                ' follows the vchtype sign rule. Both are skipped when null or zero.
                If param_disp = True Then
                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("V4").Value) = False Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("V4").Value <> 0 Then
                            SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("V4").Value, 2)
                        End If
                    End If

                    If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("V5").Value) = False Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("V5").Value <> 0 Then
                            If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or _
                         GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                                SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("V5").Value * -1, 2)
                            Else
                                SaleInvRateDisp = SaleInvRateDisp & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("V5").Value, 2)
                            End If
                        End If
                    End If

                End If
                ' Without this MoveNext, EOF would never become true and the loop would not end.
                GlobalConntion.KP_DBFY_Rs.MoveNext()
            Loop
        End If

        ' Emits the last row's text, which the loop never outputs itself. Without this step the
        ' final detail row would be missing from the result.
        If Len(Trim(SaleInvRateDisp)) > 0 Then
            Param_Continuous_With_UBC_Price = Param_Continuous_With_UBC_Price & "{SET_LEFT,*}{TEXT," & SaleInvRateDisp & ",80,L}" & vbCrLf
        End If
    End Function

End Class
