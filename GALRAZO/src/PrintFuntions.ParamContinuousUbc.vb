' Builds print-layout text for one voucher item: one "{SET_LEFT,*}{TEXT,...,80,L}" line for each
' of its parameter detail rows, holding a barcode or batch, parameter names and quantities. The
' function first reads display settings from two Configuration2 rows. It then lets the item's
' parent group override the parameter count and the barcode flag. Last, it walks the
' itemparameterdetails rows for the given voucher code and item serial. Every query reuses the
' shared KP_DBFY_Rs recordset on KP_DBFY_Conn, so anything it held before is discarded, and it
' stays open on the detail rows after return.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns an empty string when no detail row matches TMPVCHCODE and TMPSRNO. Both arguments
    ''' are Long values concatenated straight into the SQL text.
    ''' </summary>
    Public Function Param_Continuous_With_UBC(TMPVCHCODE As Long, TMPSRNO As Long) As String
        ' If a settings row is missing, these keep their defaults: False for the flags and 0 for
        ' the counts. With Showpara 0 no parameters print unless the group query overrides it.
        Dim PCount As Integer, ShowBarCode As Boolean, ShowAltQty As Boolean, ShowSubQty As Boolean, Showpara As Integer, BarCodeMode As Integer
        Dim tmpline As String, SQL As String, TMP As String = ""
        ' Only the first row of this settings record is read. V25 gives the default number of
        ' parameters to show, b57 and b58 switch the alternate and sub quantities, and v50 chooses
        ' between BCN (0) and BatchNo (1) as the identifier.
        SQL = "Select V25,v26,b57,b58,v50 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        Dim REC As New ADODB.Recordset
        ' State 1 is adStateOpen in ADO. Opening a recordset that is already open raises an error,
        ' so each query closes it first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            PCount = KP_DBFY_Rs.Fields("V26").Value
            Showpara = KP_DBFY_Rs.Fields("V25").Value
            ShowAltQty = KP_DBFY_Rs.Fields("b57").Value
            ShowSubQty = KP_DBFY_Rs.Fields("b58").Value
            BarCodeMode = KP_DBFY_Rs.Fields("v50").Value
        End If
        ' Of the fields selected from this row, only b69 is used, as the default for whether a
        ' barcode or batch is shown.
        SQL = "Select B61,B62,B63,b69,B72 FROM Configuration2 where masterCode = 6 and MasterType = 5"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ShowBarCode = KP_DBFY_Rs.Fields("b69").Value
        End If
        ' Finds the parent groups of the items in this detail, with the first NumberOfParameter
        ' configured for each group. Only the first group row returned is consulted.
        SQL = "select code, B7,V11,(SELECT top 1 NumberOfParameter FROM ParameterConfig where ItemGrpCode = m.code) as pno from master1 as m where m.code in (select Parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "))"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The group's parameter count replaces the configured one only when V11 is 1 and pno
            ' is not null. B7, however, always replaces the barcode flag once any group row
            ' exists.
            If KP_DBFY_Rs.Fields("V11").Value = 1 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields("pno").Value) Then
                Showpara = KP_DBFY_Rs.Fields("pno").Value
            End If
            ShowBarCode = KP_DBFY_Rs.Fields("B7").Value
        End If
        SQL = "select BCN,LotNo,BatchNo,Para1,Para2,Para3,Para4,Para5,MRP,SalePrice1,SalePrice2,SalePrice3,MainQty,"
        SQL = SQL & "AltQty,SubQty,V4,V5,TrackingID,vchtype from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        tmpline = ""
        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Each row's text is flushed to TMP at the top of the next pass, and the final row is
            ' flushed after the loop. Two detail rows therefore give two TEXT lines, and a row
            ' whose text is blank adds none.
            Do Until KP_DBFY_Rs.EOF
                If Len(Trim(tmpline)) > 0 Then
                    TMP = TMP & "{SET_LEFT,*}{TEXT," & tmpline & ",80,L}" & vbCrLf
                End If
                tmpline = ""
                ' Only one identifier can print for a given BarCodeMode. It prints only when the
                ' barcode flag is on and that column is not null, and it is followed by " , ".
                If Not IsDBNull(KP_DBFY_Rs.Fields("BCN").Value) And ShowBarCode And BarCodeMode = 0 Then
                    tmpline = tmpline & "" & KP_DBFY_Rs.Fields("BCN").Value & " , "
                End If
                If Not IsDBNull(KP_DBFY_Rs.Fields("BatchNo").Value) And ShowBarCode And BarCodeMode = 1 Then
                    tmpline = tmpline & KP_DBFY_Rs.Fields("BatchNo").Value & " , "
                End If
                ' Showpara from 1 to 5 sets how many of Para1..Para5 are converted to names; any
                ' other value prints no parameters. Each name but the last gets a trailing
                ' separator. For example, with Showpara 2, a present Para1 and a null Para2, the
                ' text ends in the first name followed by " , ".
                If Showpara = 1 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value)
                    End If
                ElseIf Showpara = 2 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value)
                    End If
                ElseIf Showpara = 3 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value)
                    End If
                ElseIf Showpara = 4 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para4").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para4").Value)
                    End If
                ElseIf Showpara = 5 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para1").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para2").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para3").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para4").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para4").Value) & " , "
                    End If
                    If Not IsDBNull(KP_DBFY_Rs.Fields("Para5").Value) Then
                        tmpline = tmpline & MasterParameterCode2Name(KP_DBFY_Rs.Fields("Para5").Value)
                    End If
                End If
                ' Null or zero quantities are skipped. For vchtype 9, 12, 26 or 11 the sign is
                ' flipped before formatting to two places, so a stored MainQty of -5 is formatted
                ' as 5. The main quantity has no display flag and always prints when non-zero.
                If Not IsDBNull(KP_DBFY_Rs.Fields("MainQty").Value) Then
                    If KP_DBFY_Rs.Fields("MainQty").Value <> 0 Then
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            tmpline = tmpline & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("MainQty").Value * -1, 2)
                        Else
                            tmpline = tmpline & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("MainQty").Value, 2)
                        End If
                    End If
                End If
                ' Follows the same null, zero and sign rules as MainQty, and only prints when b57
                ' turned ShowAltQty on.
                If Not IsDBNull(KP_DBFY_Rs.Fields("AltQty").Value) And ShowAltQty = True Then
                    If KP_DBFY_Rs.Fields("AltQty").Value <> 0 Then
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            tmpline = tmpline & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("AltQty").Value * -1, 2)
                        Else
                            tmpline = tmpline & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("AltQty").Value, 2)
                        End If
                    End If
                End If
                ' Follows the same null, zero and sign rules, gated by ShowSubQty from b58.
                If Not IsDBNull(KP_DBFY_Rs.Fields("SubQty").Value) And ShowSubQty = True Then
                    If KP_DBFY_Rs.Fields("SubQty").Value <> 0 Then
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 12 Or KP_DBFY_Rs.Fields("vchtype").Value = 26 Or KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            tmpline = tmpline & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SubQty").Value * -1, 2)
                        Else
                            tmpline = tmpline & " , " & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("SubQty").Value, 2)
                        End If
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        ' Flushes the last row's text, which the loop never reaches because its flush happens only
        ' when another row follows.
        If Len(Trim(tmpline)) > 0 Then
            TMP = TMP & "{SET_LEFT,*}{TEXT," & tmpline & ",80,L}" & vbCrLf
        End If
        Param_Continuous_With_UBC = TMP
    End Function
End Class
