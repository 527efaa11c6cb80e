' Builds printable text for one voucher item, with one line for each parameter-detail row of the
' given voucher code and item serial number. Each line lists the lot number, parameter names and
' quantities, wrapped as {SET_LEFT,*}{TEXT,...,80,L}. The function first reads flags and a
' parameter count from Configuration2, may replace that count with one from the item's parent
' group, and then walks itemparameterdetails. Every query reuses the shared recordset
' GlobalConntion.KP_DBFY_Rs, so each result's values are copied into locals before the next query
' reopens it.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Math

Partial Public Class PrintFuntions
#Region "Printing with format"
    ''' <summary>
    ''' TMPVCHCODE and TMPSRNO are joined straight into the SQL text of the two queries on
    ''' itemparameterdetails. The result is empty when no rows match or every row's text is blank.
    ''' </summary>
    Function Param_Continuous_With_LotNo(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Tstr As String
        Dim strSQL As String
        Dim RS1 As ADODB.Recordset
        ' Number of Para columns to print, from 1 to 5. It stays 0 when no configuration row is
        ' found, and then no parameter names are printed.
        Dim T_PNos As Integer
        ' These three flags stay False when their configuration rows are missing. Bt_Val gates
        ' AltQty, DP_Val gates SubQty and LotNo_Val gates the lot number.
        Dim Bt_Val As Boolean
        Dim DP_Val As Boolean
        Dim LotNo_Val As Boolean

        strSQL = "Select V25,v26,b57,b58,v50 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        RS1 = New ADODB.Recordset
        ' State 1 means the recordset is open, and ADO raises an error when Open is called on an
        ' open recordset. That is why every query below closes it first.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        ' A keyset cursor gives a usable RecordCount, which the next line relies on. Only the
        ' first returned row is read.
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            T_PNos = GlobalConntion.KP_DBFY_Rs.Fields("V25").Value
            Bt_Val = GlobalConntion.KP_DBFY_Rs.Fields("b57").Value
            DP_Val = GlobalConntion.KP_DBFY_Rs.Fields("b58").Value
        End If

        strSQL = "Select B61,B62,B63,b69,B72 FROM Configuration2 where masterCode = 6 and MasterType = 5"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' Only B72 is read from this row. It switches the lot number prefix on or off.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then LotNo_Val = GlobalConntion.KP_DBFY_Rs.Fields("B72").Value

        ' Finds the parent groups of the items in this item's detail rows, along with the first
        ' NumberOfParameter configured for each group. pno is NULL when a group has no
        ' ParameterConfig row.
        strSQL = "select code, B7,V11,(SELECT top 1 NumberOfParameter FROM ParameterConfig where ItemGrpCode = m.code) as pno from master1 as m where m.code in (select Parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "))"

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' The group's own count replaces the configured one only when its V11 is 1 and it has
            ' a count, and only the first returned group is checked.
            If GlobalConntion.KP_DBFY_Rs.Fields("V11").Value = 1 AndAlso Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("pno").Value) Then
                T_PNos = GlobalConntion.KP_DBFY_Rs.Fields("pno").Value
            End If
        End If

        ' No ORDER BY is given, so lines print in whatever order the database returns the rows.
        Tstr = "select BCN,LotNo,BatchNo,Para1,Para2,Para3,Para4,Para5,MRP,SalePrice1,SalePrice2,SalePrice3,MainQty,"
        Tstr = Tstr & "AltQty,SubQty,V4,V5,TrackingID,vchtype from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " "

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Tstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim BT_str As String = ""
        ' Assigning to the function name sets the return value, which starts empty and grows one
        ' line at a time.
        Param_Continuous_With_LotNo = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            While Not GlobalConntion.KP_DBFY_Rs.EOF

                ' Output is deferred by one row: the previous row's text is flushed here, before
                ' the buffer is reset. The last row is flushed after the loop. A row whose text
                ' trims to empty produces no line.
                If Len(Trim(BT_str)) > 0 Then Param_Continuous_With_LotNo = Param_Continuous_With_LotNo & "{SET_LEFT,*}{TEXT," & BT_str & ",80,L}" _
                                                                  & vbCrLf
                BT_str = ""

                ' The lot number is followed by a separator so that parameter names can follow it.
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("LotNo").Value) And LotNo_Val = True Then
                    BT_str = BT_str & GlobalConntion.KP_DBFY_Rs.Fields("LotNo").Value & " , "
                End If

                ' Each branch appends Para1 to ParaN and puts a separator after every non-null
                ' value except the last. For example, with 3 parameters and Para2 null, the text
                ' is "A , C". With Para3 null, it is "A , B , ", which the step below trims.
                If T_PNos = 1 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value)
                    End If
                ElseIf T_PNos = 2 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If

                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value)
                    End If
                ElseIf T_PNos = 3 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If

                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If

                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value)
                    End If
                ElseIf T_PNos = 4 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If

                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If

                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If

                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value)

                    End If
                ElseIf T_PNos = 5 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If

                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If

                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If

                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value) & " , "
                    End If

                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para5").Value) Then
                        BT_str = BT_str & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para5").Value)
                    End If
                End If

                ' Removes one trailing separator. This covers a lot number with no parameters,
                ' where "L1 , " becomes "L1", and a null final parameter.
                If BT_str.EndsWith(" , ") Then
                    BT_str = BT_str.Substring(0, BT_str.Length - 3)
                End If

                ' Quantities are appended with a leading separator, and a null or zero quantity is
                ' skipped. If nothing came before, the text begins with " , ".
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value) Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value <> 0 Then
                        ' For vchtype 9, 11, 12 and 26 the stored quantity is negated before
                        ' formatting, so a MainQty of -5 prints as 5. Other voucher types print
                        ' the value as stored. Both cases pass 2 as the second argument to
                        ' NumToWords.KPCurrencyFormat.
                        If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            BT_str = BT_str & " , " & NumToWords.KPCurrencyFormat((GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value * -1), 2)
                        Else
                            BT_str = BT_str & " , " & NumToWords.KPCurrencyFormat((GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value), 2)
                        End If
                    End If

                End If

                ' AltQty is printed only when the b57 flag is set, and uses the same sign rule by
                ' voucher type as MainQty.
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value) And Bt_Val = True Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value <> 0 Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            BT_str = BT_str & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value * -1, 2)
                        Else
                            BT_str = BT_str & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value, 2)
                        End If
                    End If
                End If

                ' SubQty is printed only when the b58 flag is set, and also uses the same sign
                ' rule by voucher type.
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value) And DP_Val = True Then

                    If GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value <> 0 Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            BT_str = BT_str & " , " & NumToWords.KPCurrencyFormat((GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value * -1), 2)
                        Else
                            BT_str = BT_str & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value, 2)
                        End If
                    End If
                End If
                ' Advances to the next row. The row just built stays in BT_str until the next pass
                ' or the final flush.
                GlobalConntion.KP_DBFY_Rs.MoveNext()
            End While
        End If
        ' Flushes the last row's text, which the loop never wrote because it only writes the
        ' previous row. Every emitted line, including this one, ends with CRLF.
        If Len(Trim(BT_str)) > 0 Then Param_Continuous_With_LotNo = Param_Continuous_With_LotNo & "{SET_LEFT,*}{TEXT," & BT_str & ",80,L}" _
                                                               & vbCrLf


    End Function

#End Region
End Class
