' Builds a print-layout string listing the parameter details of one voucher item line, with one
' layout command per detail row. Param_Continuous_2 first reads switches from several
' Configuration2 rows and from the item's parent group. It then walks the itemparameterdetails
' rows for the given voucher code and item serial number, joining the enabled fields with " , ".
' Every query reuses the shared KP_DBFY_Rs recordset on KP_DBFY_Conn, so each query's values are
' copied into locals before the next query reopens it. Each finished row text is wrapped in a
' SET_LEFT and TEXT command pair with the arguments 80 and L, and appended to the result.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns an empty string when no detail rows match or every row text is blank. Both arguments
    ''' are concatenated straight into the SQL text as plain numbers in the where clauses.
    ''' </summary>
    Function Param_Continuous_2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        ' Param_Row (from V26) picks how many sale prices follow. Param_Def (from V25, possibly
        ' replaced by the group's parameter count) picks how many of Para1 to Para5 are printed.
        ' Values outside 1 to 3 and 1 to 5 respectively print none.
        Dim Param_Row As Integer
        Dim Param_Def As Integer
        ' These switches stay False when their Configuration2 row is missing, because VB
        ' initialises locals to that default, so a missing row hides the fields they guard.
        Dim MRP_Required As Boolean
        Dim Sp_Required As Boolean
        Dim LotNo_Required As Boolean
        Dim AltQty_Required As Boolean
        Dim SubQty_Required As Boolean
        Dim VAT_Required As Boolean
        Dim BarCodeNeed As Boolean
        ' BarCodeNeeded (v50) chooses which code column is shown when BarCodeNeed is on: 0 shows
        ' BCN, 1 shows BatchNo, and any other value shows neither.
        Dim BarCodeNeeded As Integer


        Dim TMPstr As String = ""

        Dim KP_SQL As String
        ' Row MasterType 6 supplies the parameter and sale-price counts, the alternate and sub
        ' quantity switches and the code-column selector. Only the first row of each configuration
        ' query is read.
        KP_SQL = "Select V25,v26,b57,b58,v50 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        Dim KP_Rs4 As New ADODB.Recordset
        ' State 1 means the shared recordset is still open from an earlier query, and ADO refuses
        ' to open an already open recordset, so it is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(KP_SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            Param_Row = KP_DBFY_Rs.Fields("V26").Value
            Param_Def = KP_DBFY_Rs.Fields("V25").Value
            AltQty_Required = KP_DBFY_Rs.Fields("b57").Value
            SubQty_Required = KP_DBFY_Rs.Fields("b58").Value
            BarCodeNeeded = KP_DBFY_Rs.Fields("v50").Value
        End If

        ' Row MasterType 5 supplies the lot, MRP, VAT and sale-price switches and the default for
        ' BarCodeNeed.
        KP_SQL = "Select B61,B62,B63,b69,B72 FROM Configuration2 where masterCode = 6 and MasterType = 5"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(KP_SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            LotNo_Required = KP_DBFY_Rs.Fields("B72").Value
            MRP_Required = KP_DBFY_Rs.Fields("B63").Value
            VAT_Required = KP_DBFY_Rs.Fields("B61").Value
            Sp_Required = KP_DBFY_Rs.Fields("B62").Value
            BarCodeNeed = KP_DBFY_Rs.Fields("b69").Value
        End If

        Dim TrackingReq As Boolean
        ' B9 of row MasterType 3 decides whether TrackingID is printed.
        KP_SQL = "Select B9 FROM Configuration2 where masterCode = 6 and MasterType = 3"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(KP_SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            TrackingReq = KP_DBFY_Rs.Fields("B9").Value
        End If

        ' Looks up the parent group of the items used by this line's detail rows. pno is the
        ' NumberOfParameter of one ParameterConfig row for that group, and only the first group
        ' row returned is used.
        KP_SQL = "select code, B7,V11,(SELECT top 1 NumberOfParameter FROM ParameterConfig where ItemGrpCode = m.code) as pno from master1 as m where m.code in (select Parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "))"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(KP_SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' When the group's V11 is 1 and it has a parameter count, that count replaces the V25
            ' default. Whenever a group row is found, its B7 replaces the MasterType 5 barcode
            ' switch, which is why this query must run after the configuration queries.
            If KP_DBFY_Rs.Fields("V11").Value = 1 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields("pno").Value) Then Param_Def = KP_DBFY_Rs.Fields("pno").Value
            BarCodeNeed = KP_DBFY_Rs.Fields("B7").Value
        End If


        Dim Detail_SQL As String
        ' The vchtype column is fetched so each row can decide whether its quantities and V5 are
        ' negated.
        Detail_SQL = "select BCN,LotNo,BatchNo,Para1,Para2,Para3,Para4,Para5,MRP,SalePrice1,SalePrice2,SalePrice3,MainQty,"
        Detail_SQL = Detail_SQL & "AltQty,SubQty,V4,V5,TrackingID,vchtype" _
            & " from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Detail_SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim Tmpstr2 As String = ""
        TMPstr = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                ' The previous row's text is flushed at the start of the next pass rather than at
                ' the end of its own, so the last row needs the extra flush after the loop. Blank
                ' texts are skipped, so a row with nothing enabled adds no line.
                If Len(Trim(Tmpstr2)) > 0 Then
                    TMPstr = TMPstr & "{SET_LEFT,*}" & "{TEXT," & Tmpstr2 & ",80,L}" & vbCrLf
                End If
                Tmpstr2 = ""


                ' Identifiers come first in a fixed order (BCN, LotNo, BatchNo, TrackingID), each
                ' followed by " , ".
                If IsDBNull(KP_DBFY_Rs.Fields("BCN").Value) = False And BarCodeNeed = True And BarCodeNeeded = 0 Then
                    Tmpstr2 = Tmpstr2 & "" & KP_DBFY_Rs.Fields("BCN").Value & " , "
                End If
                If IsDBNull(KP_DBFY_Rs.Fields("LotNo").Value) = False And LotNo_Required = True Then
                    Tmpstr2 = Tmpstr2 & KP_DBFY_Rs.Fields("LotNo").Value & " , "
                End If
                If IsDBNull(KP_DBFY_Rs.Fields("BatchNo").Value) = False And BarCodeNeed = True And BarCodeNeeded = 1 Then
                    Tmpstr2 = Tmpstr2 & KP_DBFY_Rs.Fields("BatchNo").Value & " , "
                End If
                If IsDBNull(KP_DBFY_Rs.Fields("TrackingID").Value) = False And TrackingReq = True Then
                    Tmpstr2 = Tmpstr2 & KP_DBFY_Rs.Fields("TrackingID").Value & " , "
                End If

                ' Each parameter code is turned into a name by MasterParameterCode2Name, and all
                ' but the last get a trailing separator. For example, Param_Def 3 with Para3 null
                ' gives "n1 , n2 , ", which the trim below cuts to "n1 , n2".
                If Param_Def = 1 Then
                    If IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value)

                    End If
                ElseIf Param_Def = 2 Then
                    If IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value)
                    End If
                ElseIf Param_Def = 3 Then
                    If IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value)
                    End If
                ElseIf Param_Def = 4 Then
                    If IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para4").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para4").Value)
                    End If
                ElseIf Param_Def = 5 Then
                    If IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para4").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para4").Value) & " , "
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("Para5").Value) = False Then
                        Tmpstr2 = Tmpstr2 & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para5").Value)
                    End If
                End If

                ' Removes one trailing separator, left when the last printed part was an
                ' identifier or a non-final parameter. This trim happens before prices and
                ' quantities, which are each appended with a leading " , ", so a row with no
                ' identifiers or parameters starts with " , ".
                If Tmpstr2.EndsWith(" , ") Then
                    Tmpstr2 = Tmpstr2.Substring(0, Tmpstr2.Length - 3)
                End If

                ' Null and zero amounts are skipped throughout, so a zero MRP, price, quantity or
                ' tax leaves no empty slot between separators.
                If IsDBNull(KP_DBFY_Rs.Fields("MRP").Value) = False And MRP_Required = True Then
                    If KP_DBFY_Rs.Fields("MRP").Value <> 0 Then
                        Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("MRP").Value, 2) 'DEVIATION
                    End If
                End If

                ' Param_Row is cumulative: 1 prints SalePrice1, 2 adds SalePrice2, and 3 adds
                ' SalePrice3.
                If Sp_Required = True Then
                    If Param_Row = 1 Then
                        If IsDBNull(KP_DBFY_Rs.Fields("SalePrice1").Value) = False Then
                            If KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then
                                Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("SalePrice1").Value, 2) 'DEVIATION
                            End If
                        End If
                    ElseIf Param_Row = 2 Then
                        If IsDBNull(KP_DBFY_Rs.Fields("SalePrice1").Value) = False Then
                            If KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then
                                Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("SalePrice1").Value, 2) 'DEVIATION
                            End If
                        End If
                        If IsDBNull(KP_DBFY_Rs.Fields("SalePrice2").Value) = False Then
                            If KP_DBFY_Rs.Fields("SalePrice2").Value <> 0 Then
                                Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("SalePrice2").Value, 2) 'DEVIATION
                            End If
                        End If
                    ElseIf Param_Row = 3 Then
                        If IsDBNull(KP_DBFY_Rs.Fields("SalePrice1").Value) = False Then
                            If KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then
                                Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("SalePrice1").Value, 2) 'DEVIATION
                            End If
                        End If
                        If IsDBNull(KP_DBFY_Rs.Fields("SalePrice2").Value) = False Then
                            If KP_DBFY_Rs.Fields("SalePrice2").Value <> 0 Then
                                Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("SalePrice2").Value, 2) 'DEVIATION
                            End If
                        End If
                        If IsDBNull(KP_DBFY_Rs.Fields("SalePrice3").Value) = False Then
                            If KP_DBFY_Rs.Fields("SalePrice3").Value <> 0 Then
                                Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("SalePrice3").Value, 2) 'DEVIATION
                            End If
                        End If
                    End If
                End If

                ' MainQty has no switch and prints whenever it is non-null and non-zero.
                If IsDBNull(KP_DBFY_Rs.Fields("MainQty").Value) = False Then
                    If KP_DBFY_Rs.Fields("MainQty").Value <> 0 Then
                        ' For vchtype 9, 12, 26 and 11 the quantity is multiplied by -1 before
                        ' formatting. For example, MainQty 5 on vchtype 12 is passed to
                        ' KPCurrencyFormat as -5, while on any other vchtype it is passed as 5.
                        If (KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11) Then
                            Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("MainQty").Value * -1, 2)
                        Else
                            Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("MainQty").Value, 2)
                        End If
                    End If
                End If

                ' Alternate and sub quantities follow the same sign rule as MainQty, but only when
                ' their MasterType 6 switches are on.
                If IsDBNull(KP_DBFY_Rs.Fields("AltQty").Value) = False And AltQty_Required = True Then
                    If KP_DBFY_Rs.Fields("AltQty").Value <> 0 Then
                        If (KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11) Then
                            Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("AltQty").Value * -1, 2)  'DEVIATION
                        Else
                            Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("AltQty").Value, 2)   'DEVIATION
                        End If
                    End If
                End If

                If IsDBNull(KP_DBFY_Rs.Fields("SubQty").Value) = False And SubQty_Required = True Then
                    If KP_DBFY_Rs.Fields("SubQty").Value <> 0 Then
                        If (KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11) Then
                            Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("SubQty").Value * -1, 2)   'DEVIATION
                        Else
                            Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("SubQty").Value, 2) 'DEVIATION
                        End If
                    End If
                End If

                ' VAT_Required controls both V4 and V5. V4 is printed as stored, while V5 is
                ' negated for the same vchtype values as the quantities.
                If VAT_Required = True Then
                    If IsDBNull(KP_DBFY_Rs.Fields("V4").Value) = False Then
                        If KP_DBFY_Rs.Fields("V4").Value <> 0 Then
                            Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("V4").Value, 2)  'DEVIATION
                        End If
                    End If
                    If IsDBNull(KP_DBFY_Rs.Fields("V5").Value) = False Then
                        If KP_DBFY_Rs.Fields("V5").Value <> 0 Then
                            If (KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11) Then
                                Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("V5").Value * -1, 2) 'DEVIATION
                            Else
                                Tmpstr2 = Tmpstr2 & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("V5").Value, 2) 'DEVIATION
                            End If
                        End If
                    End If
                End If

                ' Advancing here is what lets the loop reach EOF. Without it the first row would
                ' be processed forever.
                KP_DBFY_Rs.MoveNext()
            Loop
        End If

        ' Flushes the final row's text, which the loop builds but never writes out itself.
        If Len(Trim(Tmpstr2)) > 0 Then
            TMPstr = TMPstr & "{SET_LEFT,*}" & "{TEXT," & Tmpstr2 & ",80,L}" & vbCrLf
        End If

        Return (TMPstr)

    End Function


End Class
