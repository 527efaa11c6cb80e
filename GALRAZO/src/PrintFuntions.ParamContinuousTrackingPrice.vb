' Builds the printable tracking text for one item line of a voucher, identified by voucher code
' and item serial number, with one print-command line per tracking row. It first reads display
' switches and counts from three Configuration2 rows, then lets the item's parent group override
' the parameter count. It then walks the itemparameterdetails rows and appends each enabled field
' to that row's line, separated by " , ". Every query reuses the shared GlobalConntion.KP_DBFY_Rs
' recordset on KP_DBFY_Conn, so it is closed before each reopen, and it is still open on the
' detail query when the function returns.
Imports ADODB

Partial Public Class PrintFuntions
    Public Function Param_Continuous_With_Tracking_Price(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim LAbuilder As String = ""
        ' The MasterType 6 row supplies v25, the number of Para columns to print, and v26, the
        ' number of sale prices to print; b57 and b58 turn on the alternate and sub quantities.
        Dim sqlstring As String = "Select V25,v26,b57,b58,v50 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        Dim tbl1 As New ADODB.Recordset
        ' All switches start at their language defaults of 0 and False, so a missing
        ' Configuration2 row leaves its fields off: v25 = 0 prints no parameters and v26 = 0
        ' prints no sale price.
        Dim v25 As Integer, v26 As Integer, b57 As Boolean, b63 As Boolean, b61 As Boolean, b62 As Boolean
        Dim b58 As Boolean
        Dim b9 As Boolean
        ' State 1 is the ADO open state; the shared recordset must be closed before it can be
        ' opened on a new query, and the same close-then-open pair comes before every query below.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        ' Cursor type 1 (keyset) and lock type 3 (optimistic) are ADO enumeration values; a keyset
        ' cursor gives RecordCount a real count for the check that follows, and only the first
        ' returned row is read.
        GlobalConntion.KP_DBFY_Rs.Open(sqlstring, GlobalConntion.KP_DBFY_Conn, 1, 3)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            v26 = GlobalConntion.KP_DBFY_Rs.Fields("V26").Value
            v25 = GlobalConntion.KP_DBFY_Rs.Fields("V25").Value ' v25 = MaxParameter of an item
            b57 = GlobalConntion.KP_DBFY_Rs.Fields("b57").Value ' Show Alt Qty in tracking 
            b58 = GlobalConntion.KP_DBFY_Rs.Fields("b58").Value ' Show Sub Qty in tracking 
        End If
        ' The MasterType 5 row gives the price switches: b63 adds MRP, b62 adds sale prices, and
        ' b61 adds V4 and V5.
        sqlstring = "Select B61,B62,B63,b69,B72 FROM Configuration2 where masterCode = 6 and MasterType = 5"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sqlstring, GlobalConntion.KP_DBFY_Conn, 1, 3)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            b63 = GlobalConntion.KP_DBFY_Rs.Fields("B63").Value
            b61 = GlobalConntion.KP_DBFY_Rs.Fields("B61").Value
            b62 = GlobalConntion.KP_DBFY_Rs.Fields("B62").Value
        End If
        ' The MasterType 3 row holds only b9, which puts the TrackingID at the front of each line.
        sqlstring = "Select B9 FROM Configuration2 where masterCode = 6 and MasterType = 3"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sqlstring, GlobalConntion.KP_DBFY_Conn, 1, 3)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            b9 = GlobalConntion.KP_DBFY_Rs.Fields("B9").Value ' Show TrackingID in print ?
        End If

        ' check parameter is set at itemgroup level or item level
        sqlstring = "select code, B7,V11,(SELECT top 1 NumberOfParameter FROM ParameterConfig where ItemGrpCode = m.code) as pno from master1 as m where m.code in (select Parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "))"
        ' The query above finds the parent group of this voucher line's item, plus that group's
        ' first ParameterConfig NumberOfParameter as pno, so a group-level parameter count can
        ' replace the global v25.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sqlstring, GlobalConntion.KP_DBFY_Conn, 1, 3)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the first returned group row is checked, and it takes effect only when its V11
            ' is 1; a null pno leaves v25 at its Configuration2 value.
            If GlobalConntion.KP_DBFY_Rs.Fields("V11").Value = 1 AndAlso Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("pno").Value) Then
                v25 = GlobalConntion.KP_DBFY_Rs.Fields("pno").Value
            End If
        End If

        Dim tmpstr As String
        tmpstr = "select BCN,LotNo,BatchNo,Para1,Para2,Para3,Para4,Para5,MRP,SalePrice1,SalePrice2,SalePrice3,MainQty,"
        tmpstr = tmpstr & "AltQty,SubQty,V4,V5,TrackingID,vchtype from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        ' The detail query opens with cursor type 2 (dynamic), and each returned row becomes one
        ' printed line.
        GlobalConntion.KP_DBFY_Rs.Open(tmpstr, GlobalConntion.KP_DBFY_Conn, 2, 3)
        Dim LALine1 As String = ""
        Dim LALine As String = ""
        ' LALine holds the line being built for the current row, and LALine1 gathers finished
        ' lines; with no rows both stay empty and the function returns an empty string.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            While Not GlobalConntion.KP_DBFY_Rs.EOF
                ' The previous row's line is flushed at the start of the next pass, wrapped as
                ' {SET_LEFT,*}{TEXT,<line>,80,L} and ended with CrLf; a line that is blank after
                ' trimming is dropped.
                If Len(Trim(LALine)) > 0 Then LALine1 = LALine1 & "{SET_LEFT,*}{TEXT," & LALine & ",80,L}" & vbCrLf
                LALine = ""
                ' With b9 on, a non-null TrackingID leads the line followed by the separator, for
                ' example "T7 , ".
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("TrackingID").Value) And b9 = True Then LALine = LALine & GlobalConntion.KP_DBFY_Rs.Fields("TrackingID").Value & " , "
                ' v25 picks how many Para columns, from 1 to 5, are passed through
                ' MasterParameterCode2Name; any other value, including 0, adds none. Null columns
                ' are skipped, every printed column but the last gets a trailing separator, and
                ' the last has none.
                If v25 = 1 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then
                        LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value)
                    End If
                ElseIf v25 = 2 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value)
                ElseIf v25 = 3 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value)
                ElseIf v25 = 4 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value)
                ElseIf v25 = 5 Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para1").Value) & " , "
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para2").Value) & " , "
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para3").Value) & " , "
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para4").Value) & " , "
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Para5").Value) Then LALine = LALine & MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields("Para5").Value)
                End If
                ' MRP is added only when b63 is on and the value is neither null nor zero, passed
                ' to KPCurrencyFormat with 2; from here on, each field adds its own leading
                ' separator.
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("MRP").Value) And b63 = True Then If GlobalConntion.KP_DBFY_Rs.Fields("MRP").Value <> 0 Then LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("MRP").Value, 2)
                ' With b62 on, v26 decides how many sale prices, from 1 to 3, are added, each
                ' skipped when null or zero; a v26 outside 1 to 3 adds none.
                If b62 = True Then
                    If v26 = 1 Then
                        If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value) Then
                            If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value, 2)
                        End If
                    ElseIf v26 = 2 Then
                        If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value) Then If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value, 2)
                        If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value) Then If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value <> 0 Then LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value, 2)
                    ElseIf v26 = 3 Then
                        If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value) Then If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value <> 0 Then LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice1").Value, 2)
                        If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value) Then If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value <> 0 Then LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice2").Value, 2)
                        If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice3").Value) Then If GlobalConntion.KP_DBFY_Rs.Fields("SalePrice3").Value <> 0 Then LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SalePrice3").Value, 2)
                    End If
                End If
                ' MainQty has no switch: it appears whenever it is non-null and non-zero.
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value) Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value <> 0 Then
                        ' For vchtype 9, 11, 12 and 26 the stored value is multiplied by -1 before
                        ' formatting, so a stored 5 is passed as -5 and a stored -5 as 5; AltQty,
                        ' SubQty and V5 use the same sign rule.
                        If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value * -1, 2)
                        Else
                            LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value, 2)
                        End If
                    End If
                End If
                ' AltQty follows the MainQty rules but appears only when b57 is on; SubQty below
                ' needs b58 in the same way.
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value) And b57 = True Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value <> 0 Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value * -1, 2)
                        Else
                            LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value, 2)
                        End If
                    End If
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value) And b58 = True Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value <> 0 Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                            LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value * -1, 2)
                        Else
                            LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value, 2)
                        End If
                    End If
                End If
                ' b61 adds V4 and V5, each skipped when null or zero; V4 keeps its stored sign,
                ' while V5 takes the same voucher-type sign flip as the quantities.
                If b61 = True Then
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("V4").Value) Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("V4").Value <> 0 Then LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("V4").Value, 2)
                    End If
                    If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("V5").Value) Then
                        If GlobalConntion.KP_DBFY_Rs.Fields("V5").Value <> 0 Then
                            If GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 9 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 12 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 26 Or GlobalConntion.KP_DBFY_Rs.Fields("vchtype").Value = 11 Then
                                LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("V5").Value * -1, 2)
                            Else
                                LALine = LALine & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("V5").Value, 2)
                            End If
                        End If
                    End If
                End If
                ' Moving to the next row lets the next pass flush this line. Example: with v25 =
                ' 2, b9 on, b62 off, TrackingID T7, Para1 and Para2 resolving to A and B, and
                ' MainQty 5 on vchtype 11, the line is "T7 , A , B" followed by " , " and the
                ' formatted -5.
                GlobalConntion.KP_DBFY_Rs.MoveNext()
            End While
        End If
        ' The last row's line is never flushed inside the loop, because flushing happens only at
        ' the start of the next pass, so it is added here with the same wrapping and blank check.
        If Len(Trim(LALine)) > 0 Then LALine1 = LALine1 & "{SET_LEFT,*}{TEXT," & LALine & ",80,L}" & vbCrLf
        ' The result is a run of CrLf-terminated print commands, one per non-blank row, or an
        ' empty string.
        Return LALine1
    End Function
End Class
