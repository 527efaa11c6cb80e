' Builds printable detail lines for one voucher item. Each row of itemparameterdetails that
' matches the voucher code and item serial number becomes one "{SET_LEFT,*}{TEXT,...,80,L}" line.
' Its text joins the lot number, parameter names, MRP, sale prices, quantities and V4/V5 values
' with " , ". Which parts appear is settled first, by flags read from two Configuration2 rows and
' by the item group's parameter count. Only then are the detail rows read. All four queries run in
' turn through the shared recordset KP_DBFY_Rs on KP_DBFY_Conn, so each step closes it before
' reopening it, and it is left open on the detail rows when the function returns.
Imports System.Drawing.Printing
Imports ADODB
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns an empty string when no detail row yields non-blank text. Otherwise the lines follow
    ''' recordset order, each ended by vbCrLf. TMPVCHCODE and TMPSRNO are joined straight into the
    ''' SQL text of two of the queries.
    ''' </summary>
    Function Param_Continuous_With_LotNo_Price(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim QRy As String
        ' How many of Para1..Para5 are printed; any value outside 1 to 5 prints none. It stays 0
        ' when the Configuration2 row is missing and no group override applies.
        Dim ParamNumber As Integer
        ' How many of SalePrice1..SalePrice3 are printed when CostPrice is set; any other value
        ' prints none.
        Dim SalePriceCount As Integer
        Dim SubQty As Boolean
        Dim LotMrp As Boolean
        Dim CostPrice As Boolean
        Dim ShowLotNo As Boolean

        Dim ParameterList As String
        Dim TMPT_Rs As ADODB.Recordset
        Dim REC_Qur As String
        Dim TMPTxt As String
        Dim BOM As Boolean
        Dim AltQty As Boolean


        Param_Continuous_With_LotNo_Price = ""

        ' Reads the parameter and sale price counts and the AltQty/SubQty flags from the
        ' MasterCode 6 / MasterType 6 row. If no row comes back, the locals keep their defaults of
        ' 0 and False.
        QRy = "Select V25,v26,b57,b58,v50 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        TMPT_Rs = New ADODB.Recordset
        ' ADO raises an error when Open is called on a recordset that is already open (State 1).
        ' The shared KP_DBFY_Rs may still be open from earlier use, so it is closed first; the
        ' same close-then-open step comes before every query below.
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(QRy, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            SalePriceCount = KP_DBFY_Rs.Fields("V26").Value
            ParamNumber = KP_DBFY_Rs.Fields("V25").Value
            AltQty = CBool(KP_DBFY_Rs.Fields("b57").Value)
            SubQty = KP_DBFY_Rs.Fields("b58").Value
        End If
        '''''''''''''''''''''''''''''''''''Configuration 2-6/5''
        QRy = "Select B61,B62,B63,b69,B72 FROM Configuration2 where masterCode = 6 and MasterType = 5"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(QRy, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' The MasterType 5 row supplies the lot number, MRP, BOM and price display flags. A
        ' missing row leaves all four False.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ShowLotNo = KP_DBFY_Rs.Fields("B72").Value
            LotMrp = KP_DBFY_Rs.Fields("B63").Value
            BOM = KP_DBFY_Rs.Fields("B61").Value
            CostPrice = KP_DBFY_Rs.Fields("B62").Value
        End If

        ' Finds the parent groups of the items named by this voucher's detail rows. Each group
        ' carries one NumberOfParameter from ParameterConfig as pno, which is Null when the group
        ' has no ParameterConfig row.
        QRy = "select code, B7,V11," & "(SELECT top 1 NumberOfParameter FROM ParameterConfig where ItemGrpCode = m.code) as pno from master1 as m where m.code in (select Parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "))"

        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(QRy, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The parameter count from Configuration2 is replaced by the item group's own
            ' NumberOfParameter only when the group's V11 is 1 and the group has a NumberOfParameter.
            ' Only the first returned group row is read.
            If KP_DBFY_Rs.Fields("V11").Value = 1 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields("pno").Value) Then
                ParamNumber = KP_DBFY_Rs.Fields("pno").Value
            End If
        End If
        '''Record from  table        
        REC_Qur = "select BCN,LotNo,BatchNo,Para1,Para2,Para3,Para4,Para5,MRP,SalePrice1,SalePrice2,SalePrice3,MainQty,"
        ' Reads the detail rows for this voucher and item serial number. vchtype is read per row
        ' to decide whether quantities are sign-flipped.
        REC_Qur = REC_Qur & "AltQty,SubQty,V4,V5,TrackingID,vchtype from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " "


        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(REC_Qur, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMPTxt = ""
        ParameterList = ""
        ' Each row's text is built in TMPTxt but written out only at the start of the next
        ' iteration, or after the loop for the last row. A row whose text is blank or only spaces
        ' therefore adds no line. Example: rows giving "A", "" and "B" produce two lines, for A
        ' and B.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If Len(Trim(TMPTxt)) > 0 Then
                    ParameterList = ParameterList & "{SET_LEFT,*}{TEXT," & TMPTxt & ",80,L}" & vbCrLf

                End If
                TMPTxt = ""


                ' The lot number is followed by a separator, so the parameters that come
                ' next are set apart from it. A separator left at the end is dropped below.
                If Not IsDBNull(KP_DBFY_Rs.Fields("LotNo").Value) And ShowLotNo Then  'Lot No
                    TMPTxt = TMPTxt & KP_DBFY_Rs.Fields("LotNo").Value & " , "
                End If

                ' Each present parameter is passed through MasterParameterCode2Name and followed
                ' by " , ", except the last slot. A Null slot is skipped along with its separator.
                ' Example: ParamNumber 3 with Para3 Null gives "name1 , name2 , ", and the step
                ' below strips the trailing separator.
                If ParamNumber = 1 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value)
                    End If

                ElseIf ParamNumber = 2 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value)
                    End If

                ElseIf ParamNumber = 3 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value)
                    End If
                ElseIf ParamNumber = 4 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para4").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para4").Value)
                    End If
                ElseIf ParamNumber = 5 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para4").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para4").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para5").Value) Then
                        TMPTxt = TMPTxt & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para5").Value)
                    End If
                End If

                ' At most one trailing separator can remain here, since each append adds at most
                ' one. With no lot number and no parameters, TMPTxt is still empty.
                If TMPTxt.EndsWith(" , ") Then
                    TMPTxt = TMPTxt.Substring(0, TMPTxt.Length - 3)
                End If

                ' From here on, each value is prefixed rather than followed by " , ", so a row
                ' with no lot or parameter text starts with " , ". MRP needs LotMrp plus a
                ' non-Null, non-zero value. Like every amount below, it is formatted by
                ' NumToWords.KPCurrencyFormat with 2 as the second argument.
                If Not IsDBNull(KP_DBFY_Rs.Fields("MRP").Value) And LotMrp Then
                    If KP_DBFY_Rs.Fields("MRP").Value <> 0 Then
                        TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("MRP").Value, 2)    'Mrp

                    End If

                End If
                ' When CostPrice is set, the first SalePriceCount of SalePrice1..SalePrice3 are
                ' appended in order, each skipped when Null or 0.
                If CostPrice Then
                    If SalePriceCount = 1 Then
                        If Not IsDBNull(KP_DBFY_Rs.Fields("SalePrice1").Value) Then
                            If KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then
                                TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SalePrice1").Value, 2)    'SalePrice1
                            End If
                        End If
                    ElseIf SalePriceCount = 2 Then
                        If Not IsDBNull(KP_DBFY_Rs.Fields("SalePrice1").Value) Then
                            If KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then
                                TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SalePrice1").Value, 2)
                            End If
                        End If

                        If Not IsDBNull(KP_DBFY_Rs.Fields("SalePrice2").Value) Then
                            If KP_DBFY_Rs.Fields("SalePrice2").Value <> 0 Then
                                TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SalePrice2").Value, 2)    'SalePrice
                            End If
                        End If
                    ElseIf SalePriceCount = 3 Then
                        If Not IsDBNull(KP_DBFY_Rs.Fields("SalePrice1").Value) Then
                            If KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then

                                TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SalePrice1").Value, 2)
                            End If
                        End If

                        If Not IsDBNull(KP_DBFY_Rs.Fields("SalePrice2").Value) Then
                            If KP_DBFY_Rs.Fields("SalePrice2").Value <> 0 Then
                                TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SalePrice2").Value, 2)    'SalePrice
                            End If
                        End If
                        If Not IsDBNull(KP_DBFY_Rs.Fields("SalePrice3").Value) Then
                            If KP_DBFY_Rs.Fields("SalePrice3").Value <> 0 Then

                                TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SalePrice3").Value, 2)
                            End If
                        End If

                    End If
                End If
                ' MainQty is not gated by any configuration flag; it is left out only when Null or
                ' 0.
                If Not IsDBNull(KP_DBFY_Rs.Fields("MainQty").Value) Then
                    If KP_DBFY_Rs.Fields("MainQty").Value <> 0 Then
                        ' For vchtype 9, 11, 12 or 26 the stored value is multiplied by -1 before
                        ' formatting, so a stored -4 is formatted as 4 and a stored 4 as -4. Other
                        ' types are formatted as stored. AltQty, SubQty and V5 follow the same
                        ' rule.
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("MainQty").Value * -1, 2) 'Qty
                        Else
                            TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("MainQty").Value, 2)    'Qty
                        End If
                    End If
                End If

                ' AltQty and SubQty each need their own Configuration2 flag as well as a non-Null,
                ' non-zero value.
                If (Not IsDBNull(KP_DBFY_Rs.Fields("AltQty").Value)) And AltQty Then
                    If KP_DBFY_Rs.Fields("AltQty").Value <> 0 Then
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("AltQty").Value * -1, 2) 'Qty
                        Else
                            TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("AltQty").Value, 2)    'Qty
                        End If
                    End If
                End If
                If (Not IsDBNull(KP_DBFY_Rs.Fields("SubQty").Value)) And SubQty Then
                    If KP_DBFY_Rs.Fields("SubQty").Value <> 0 Then
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SubQty").Value * -1, 2) 'Qty
                        Else
                            TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SubQty").Value, 2)
                        End If
                    End If
                End If
                ' With BOM set, V4 and then V5 are appended, each skipped when Null or 0. Only V5
                ' follows the vchtype sign rule; V4 is always formatted as stored.
                If BOM = True Then
                    If (Not IsDBNull(KP_DBFY_Rs.Fields("V4").Value)) Then
                        If KP_DBFY_Rs.Fields("V4").Value <> 0 Then
                            TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("V4").Value, 2)
                        End If
                    End If
                    If (Not IsDBNull(KP_DBFY_Rs.Fields("V5").Value)) Then
                        If KP_DBFY_Rs.Fields("V5").Value <> 0 Then
                            If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                                TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("V5").Value * -1, 2)
                            Else
                                TMPTxt = TMPTxt & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("V5").Value, 2)
                            End If
                        End If
                    End If
                End If
                ' Advancing here is what lets the Do While reach EOF. The next iteration first
                ' emits the text just built.
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        ' Flushes the last row's text, which the loop never emits itself. When no rows came back,
        ' TMPTxt is still empty and nothing is added.
        If Len(Trim(TMPTxt)) > 0 Then
            ParameterList = ParameterList & "{SET_LEFT,*}{TEXT," & TMPTxt & ",80,L}" & vbCrLf
        End If

        Return ParameterList
    End Function

End Class
