' Builds printer command text for one voucher item, identified by voucher code and item serial
' number, with one line for each of its stored parameter rows. Two configuration reads and one
' group lookup decide how many parameter names, which prices and which extra quantities are
' printed. The detail rows of itemparameterdetails are then walked, and each becomes a text of
' values joined by " , ". Every query reuses GlobalConntion.KP_DBFY_Rs on KP_DBFY_Conn, so each
' open is preceded by a close, and the recordset stays open on the detail rows after return.
Imports GALRAZO.GlobalFuntions
Imports GALRAZO.FileFuntions
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Drawing
Imports System.IO.Ports
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Partial Public Class PrintFuntions

#Region "Printing Functions"
    ''' <summary>
    ''' Returns one "{SET_LEFT,*}{TEXT,...,80,L}" line ended by CRLF for each detail row whose text
    ''' is not blank, in the order the recordset returns them. For example, two printable rows give
    ''' two such lines. With no detail rows, or none with printable values, the result is "".
    ''' </summary>
    Public Function Param_Continuous_With_Price(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Param_Continuous_With_Price = ""
        Dim mstr As String
        Dim brs As ADODB.Recordset

        ' TotalPara is how many Para columns are named, and the IMPL flags switch MRP, sale prices
        ' and V4/V5 on or off. If a configuration row is missing, these keep 0 and False, so only
        ' parameter-free MainQty text can be printed.
        Dim TotalPara As Integer, IMPL0004 As Boolean, IMPL0019 As Boolean, IMPL0021 As Boolean
        Dim ChkAltQty As Boolean, ChkSubQty As Boolean
        ' In the first configuration row, V26 is the number of sale price columns to print, V25
        ' the default parameter count, and b57/b58 enable AltQty and SubQty. Only the first
        ' returned row is read.
        mstr = "Select V25,v26,b57,b58,v50 FROM Configuration2 where masterCode = 6 and MasterType = 6"

        brs = New ADODB.Recordset
        ' State 1 is adStateOpen, and opening an already open Recordset raises an error, so the
        ' shared recordset is closed first. The same guard precedes every later Open.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(mstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        Dim numOfCol As Integer
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            numOfCol = GlobalConntion.KP_DBFY_Rs.Fields("V26").Value
            TotalPara = GlobalConntion.KP_DBFY_Rs.Fields("V25").Value
            ChkAltQty = GlobalConntion.KP_DBFY_Rs.Fields("b57").Value
            ChkSubQty = GlobalConntion.KP_DBFY_Rs.Fields("b58").Value
        End If

        ' In the second configuration row, B63 enables MRP, B62 the sale prices and B61 the V4/V5
        ' pair.
        mstr = "Select B61,B62,B63,b69,B72 FROM Configuration2 where masterCode = 6 and MasterType = 5"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(mstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            IMPL0019 = GlobalConntion.KP_DBFY_Rs.Fields("B63").Value
            IMPL0004 = GlobalConntion.KP_DBFY_Rs.Fields("B61").Value
            IMPL0021 = GlobalConntion.KP_DBFY_Rs.Fields("B62").Value
        End If
        ' Finds the parent groups of the items stored under this voucher item, each with the
        ' NumberOfParameter of one ParameterConfig row for that group as pno.
        mstr = "select code, B7,V11,(SELECT top 1 NumberOfParameter FROM ParameterConfig where ItemGrpCode = m.code) as pno from master1 as m where m.code in (select Parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "))"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(mstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the first group row is checked. When its V11 is 1 and pno is not null, the
            ' group count replaces V25. For example, V25 = 3 with pno = 2 prints only Para1 and
            ' Para2.
            If GlobalConntion.KP_DBFY_Rs.Fields("V11").Value = 1 AndAlso Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("pno").Value) Then
                TotalPara = GlobalConntion.KP_DBFY_Rs.Fields("pno").Value
            End If
        End If

        Dim SQLtext As String
        SQLtext = "select BCN,LotNo,BatchNo,Para1,Para2,Para3,Para4,Para5,MRP,SalePrice1,SalePrice2,SalePrice3,MainQty,"
        ' Both keys are numbers concatenated into the SQL, and every matching detail row is
        ' printed.
        SQLtext = SQLtext & "AltQty,SubQty,V4,V5,TrackingID,vchtype from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLtext, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim objstr As String
        objstr = ""
        Param_Continuous_With_Price = ""
        ' GoTo loop: the jump goes to the EOF test at filldata, which returns to objectstr once
        ' per row. Each row's text is built in objstr but only appended when the next pass starts
        ' or after the loop. Each row is therefore written once, one step late.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            GoTo filldata
objectstr:
            ' On the first pass objstr is still "", so nothing is added. Later, a row that
            ' produced only blanks is dropped rather than printed as an empty TEXT command.
            If Len(Trim(objstr)) > 0 Then
                Param_Continuous_With_Price = Param_Continuous_With_Price & "{SET_LEFT,*}{TEXT," & objstr & ",80,L}" & vbCrLf
            End If

            objstr = ""
            ' TotalPara picks how many of Para1..Para5 are printed, each turned into a name by
            ' MasterParameterCode2Name. A count outside 1 to 5 prints no names. A null parameter
            ' is skipped, but the separator belongs to the value before it, so TotalPara 2 with
            ' Para1 "Red" and Para2 null gives "Red , ".
            If TotalPara = 1 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value)
                End If
            ElseIf TotalPara = 2 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value)
                End If
            ElseIf TotalPara = 3 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) & " , "
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value)
                End If
            ElseIf TotalPara = 4 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) & " , "
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) & " , "
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value)
                End If
            ElseIf TotalPara = 5 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) & " , "
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) & " , "
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value) & " , "
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para5").Value) Then
                    objstr = objstr & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para5").Value)
                End If
            End If

            ' Every value from here on is prefixed with " , ", so a row with no parameter names
            ' starts with that separator. MRP is added only when the B63 flag is set and the value
            ' is neither null nor 0. It is formatted by KPCurrencyFormat with 2.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("MRP").Value) And IMPL0019 Then
                If GlobalConntion.KP_DBFY_Rs.Fields("MRP").Value <> 0 Then
                    objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("MRP").Value, 2)
                End If
            End If
            ' numOfCol 1, 2 or 3 prints SalePrice1 up to that column. Any other value prints no
            ' sale price. Each price is skipped when null or 0.
            If IMPL0021 Then
                If numOfCol = 1 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value) Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then
                            objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value, 2)
                        End If
                    End If
                ElseIf numOfCol = 2 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value) Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then
                            objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value, 2)
                        End If
                    End If
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value) Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value <> 0 Then
                            objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value, 2)
                        End If
                    End If
                ElseIf numOfCol = 3 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value) Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then
                            objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value, 2)
                        End If
                    End If
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value) Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value <> 0 Then
                            objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value, 2)
                        End If
                    End If
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice3").Value) Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice3").Value <> 0 Then
                            objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice3").Value, 2)
                        End If
                    End If
                End If
            End If

            ' MainQty has no configuration flag and is printed whenever it is non-null and
            ' nonzero.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value) Then
                If GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value <> 0 Then
                    ' For vchtype 9, 11, 12 and 26 the stored value is multiplied by -1 before
                    ' formatting, so a stored -4 is printed from 4. The same rule is repeated for
                    ' AltQty, SubQty and V5, but not for V4.
                    If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                        objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value * -1, 2)
                    Else
                        objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value, 2)
                    End If
                End If
            End If
            ' AltQty is printed only when b57 is set, and SubQty only when b58 is set, each also
            ' requiring a nonzero value.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value) And ChkAltQty Then
                If GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value <> 0 Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                        objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value * -1, 2)
                    Else
                        objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value, 2)
                    End If
                End If
            End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value) And ChkSubQty Then
                If GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value <> 0 Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                        objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value * -1, 2)
                    Else
                        objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value, 2)
                    End If
                End If
            End If

            ' With B61 set, V4 is printed as stored and V5 with the same vchtype sign flip as the
            ' quantities. Each is skipped when null or 0.
            If IMPL0004 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("V4").Value) Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("V4").Value <> 0 Then
                        objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("V4").Value, 2)
                    End If
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("V5").Value) Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("V5").Value <> 0 Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("V5").Value * -1, 2)
                        Else
                            objstr = objstr & " , " & KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("V5").Value, 2)
                        End If
                    End If
                End If
            End If


            ' Advancing before the EOF test is what ends the loop. Without it, the same row would
            ' be processed forever.
            GlobalConntion.KP_DBFY_Rs.MoveNext()
filldata:   If Not GlobalConntion.KP_DBFY_Rs.EOF Then GoTo objectstr
        End If

        ' Flushes the last row's text, which the loop always leaves pending. When there were no
        ' detail rows, objstr is "" and nothing is added.
        If Len(Trim(objstr)) > 0 Then
            Param_Continuous_With_Price = Param_Continuous_With_Price & "{SET_LEFT,*}{TEXT," & objstr & ",80,L}" & vbCrLf
        End If
    End Function

#End Region

End Class
