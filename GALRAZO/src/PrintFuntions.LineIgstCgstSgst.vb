' Turns one voucher line, identified by voucher code and serial number, into printable text for
' markup, net price and IGST, CGST and SGST/UTGST columns. Each function builds a query, closes
' the shared recordset GlobalConntion.KP_DBFY_Rs if it is open, reopens it on
' GlobalConntion.KP_DBFY_Conn and reads only the first row's fields. Because all of them reuse
' that one recordset, any call discards the rows left by the previous call, so a caller must
' finish reading one result before asking for the next. The tax functions look in gstsummary first
' and try GSTSummaryOtherVch only when no gstsummary row matches, printing negative values as
' positive. A missing row or a null field yields an empty string rather than an error.
Partial Public Class PrintFuntions
    Public Function Markup_Amount_All(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim BuildString As String = ""
        Dim TmpStr As String = ""
        Dim TmpSql As String = ""
        Dim TmpArr(4) As String
        ' Fields 0 to 4 (v27 to v31) act as flags and fields 5 to 9 (v38 to v42) hold the parts
        ' that get joined, so the select order is what the Fields indexes below depend on. Only
        ' TRANTYPE=1 rows of TRAN2 are read.
        TmpArr(0) = "SELECT v27,v28,v29,v30,v31,v38,v39,v40,v41,v42 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        ' Only element 0 of the five-slot array is ever filled; String.Concat treats the empty
        ' slots as empty strings, so TmpSql ends up equal to TmpArr(0).
        TmpSql = String.Concat(TmpArr)
        ' State 1 is the open state. The recordset must be closed before Open is called again, and
        ' this also drops whatever an earlier print function left in it.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpStr = ""
        ' TmpSql is reused as the result from here on, so it is cleared first. If no row matches,
        ' or every flag is zero or null, the function returns an empty string.
        TmpSql = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' The AndAlso keeps a null flag from reaching the numeric comparison. Each later block
            ' that passes overwrites TmpSql, so only the last nonzero flag among fields 0 to 4
            ' decides how many of fields 5 to 9 are joined.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) AndAlso GlobalConntion.KP_DBFY_Rs.Fields(0).Value <> 0 Then
                TmpSql = ""
                TmpSql = TmpSql & GlobalConntion.KP_DBFY_Rs.Fields(5).Value
            End If
            ' Field 1 being nonzero joins two parts. For example, with v27=1, v28=0 and v29=2,
            ' this block is skipped and the field 2 block wins, giving v38+v39+v40, such as
            ' "5+3+2".
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(1).Value) AndAlso GlobalConntion.KP_DBFY_Rs.Fields(1).Value <> 0 Then
                TmpSql = ""
                TmpSql = TmpSql & GlobalConntion.KP_DBFY_Rs.Fields(5).Value & "+" & GlobalConntion.KP_DBFY_Rs.Fields(6).Value
            End If
            ' Because field 2 only has to be nonzero, it overrides fields 0 and 1 whatever they
            ' hold.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(2).Value) AndAlso GlobalConntion.KP_DBFY_Rs.Fields(2).Value <> 0 Then
                TmpSql = ""
                TmpSql = TmpSql & GlobalConntion.KP_DBFY_Rs.Fields(5).Value & "+" & GlobalConntion.KP_DBFY_Rs.Fields(6).Value & "+" & GlobalConntion.KP_DBFY_Rs.Fields(7).Value
            End If
            ' Field 3 nonzero extends the joined text to four parts, v38 through v41.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(3).Value) AndAlso GlobalConntion.KP_DBFY_Rs.Fields(3).Value <> 0 Then
                TmpSql = ""
                TmpSql = TmpSql & GlobalConntion.KP_DBFY_Rs.Fields(5).Value & "+" & GlobalConntion.KP_DBFY_Rs.Fields(6).Value & "+" & GlobalConntion.KP_DBFY_Rs.Fields(7).Value & "+" & GlobalConntion.KP_DBFY_Rs.Fields(8).Value
            End If
            ' Field 4 is checked last, so when it is nonzero all five parts are joined, whatever
            ' the earlier flags say.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(4).Value) AndAlso GlobalConntion.KP_DBFY_Rs.Fields(4).Value <> 0 Then
                TmpSql = ""
                TmpSql = TmpSql & GlobalConntion.KP_DBFY_Rs.Fields(5).Value & "+" & GlobalConntion.KP_DBFY_Rs.Fields(6).Value & "+" & GlobalConntion.KP_DBFY_Rs.Fields(7).Value & "+" & GlobalConntion.KP_DBFY_Rs.Fields(8).Value & "+" & GlobalConntion.KP_DBFY_Rs.Fields(9).Value
            End If
        End If
        ' The joined text is returned as it is, with no summing and no number formatting applied
        ' to it.
        BuildString = TmpSql
        Return BuildString
    End Function
    Public Function Nett_Price_After_Markup(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim BuildString As String = ""
        Dim TmpStr As String = ""
        Dim TmpSql As String = ""
        Dim TmpArr(4) As String
        ' The value comes straight from v43 on the first matching TRANTYPE=1 row of TRAN2. Unlike
        ' the tax functions, there is no second table to fall back on.
        TmpArr(0) = "SELECT v43 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        TmpSql = String.Concat(TmpArr)
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpStr = ""

        ' The result stays an empty string when no row matches or v43 is null. Otherwise
        ' KPPriceFormat turns the raw value into the printed text.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                BuildString = KPPriceFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return BuildString
    End Function
    Public Function Multiple_Markup_Item_Total_Opr_On(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim BuildString As String = ""
        BuildString = "PENDING **********"
        Return BuildString
    End Function
    Public Function IGST_Perc(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim BuildString As String = ""
        Dim TmpStr As String = ""
        Dim TmpSql As String = ""
        Dim TmpArr(4) As String

        ' The IGST rate is looked up by serial number and voucher code, without the TRANTYPE
        ' filter that the TRAN2 queries use.
        TmpArr(0) = "SELECT igstper FROM gstsummary WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        TmpSql = String.Concat(TmpArr)
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpStr = ""
        ' The fallback runs only when gstsummary has no matching row at all. A matching row whose
        ' igstper is null returns an empty string without ever checking GSTSummaryOtherVch.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' A negative stored rate is printed as its absolute value, so -18 prints as "18".
                ' The number is converted to a string implicitly, with no extra formatting.
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then
                    BuildString = GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1
                Else
                    BuildString = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
                End If
            End If
        Else
            ' Reusing TmpArr(0) replaces the first query; the other slots are still empty, so the
            ' concatenated text is only the new statement.
            TmpArr(0) = "SELECT igstper FROM GSTSummaryOtherVch WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
            TmpSql = String.Concat(TmpArr)
            ' The gstsummary results are still open at this point and have to be closed before the
            ' same recordset can be reopened on the second table.
            If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
            GlobalConntion.KP_DBFY_Rs.Open(TmpSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                    If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then
                        BuildString = GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1
                    Else
                        BuildString = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
                    End If
                End If
            End If
        End If
        Return BuildString
    End Function
    Public Function IGST_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim BuildString As String = ""
        Dim TmpStr As String = ""
        Dim TmpSql As String = ""
        Dim TmpArr(4) As String

        ' IGST_Amount follows the same two-table lookup as IGST_Perc, but it formats the amount as
        ' currency instead of printing it raw.
        TmpArr(0) = "SELECT igstamt FROM gstsummary WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        TmpSql = String.Concat(TmpArr)
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpStr = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' The signed value is formatted first and then formatted again, sign flipped, when
                ' it is negative. For example, -125.5 ends up as KPCurrencyFormat(125.5, 2).
                BuildString = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then BuildString = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)
            End If
        Else
            ' This second table is read only when gstsummary returned no row for this serial
            ' number and voucher code.
            TmpArr(0) = "SELECT igstamt FROM GSTSummaryOtherVch WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
            TmpSql = String.Concat(TmpArr)
            If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
            GlobalConntion.KP_DBFY_Rs.Open(TmpSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                    BuildString = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                    If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then BuildString = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Return BuildString
    End Function
    Public Function CGST_Perc(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim BuildString As String = ""
        Dim TmpStr As String = ""
        Dim TmpSql As String = ""
        Dim TmpArr(4) As String
        ' CGST_Perc reads cgstper with the same gstsummary-first lookup and sign handling as
        ' IGST_Perc.
        TmpArr(0) = "SELECT cgstper FROM gstsummary WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        TmpSql = String.Concat(TmpArr)
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpStr = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' The rate is converted implicitly to a string, and a negative rate is overwritten
                ' by its absolute value on the next line.
                BuildString = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then BuildString = GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1
            End If
        Else
            ' A row that exists in gstsummary but holds a null cgstper never reaches this branch,
            ' and the function returns an empty string.
            TmpArr(0) = "SELECT cgstper FROM GSTSummaryOtherVch WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
            TmpSql = String.Concat(TmpArr)
            If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
            GlobalConntion.KP_DBFY_Rs.Open(TmpSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                    BuildString = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
                    If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then BuildString = GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1
                End If
            End If
        End If
        Return BuildString
    End Function
    Public Function CGST_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim BuildString As String = ""
        Dim TmpStr As String = ""
        Dim TmpSql As String = ""
        Dim TmpArr(4) As String
        ' CGST_Amount reads cgstamt with the same two-table order as CGST_Perc and applies
        ' currency formatting to two places.
        TmpArr(0) = "SELECT cgstamt FROM gstsummary WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        TmpSql = String.Concat(TmpArr)
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpStr = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' Negative amounts are formatted twice, with the second result holding the
                ' absolute value and replacing the first.
                BuildString = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then BuildString = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)
            End If
        Else
            ' GSTSummaryOtherVch is queried only when no gstsummary row matched. It uses the same
            ' serial number and voucher code filters.
            TmpArr(0) = "SELECT cgstamt FROM GSTSummaryOtherVch WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
            TmpSql = String.Concat(TmpArr)
            If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
            GlobalConntion.KP_DBFY_Rs.Open(TmpSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                    BuildString = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                    If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then BuildString = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Return BuildString
    End Function
    Public Function SGST_UTGST_Perc(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim BuildString As String = ""
        Dim TmpStr As String = ""
        Dim TmpSql As String = ""
        Dim TmpArr(4) As String
        ' SGST_UTGST_Perc reads sgstper in the same way as the other rate functions, but it stages
        ' the text in TmpStr before copying it to the result.
        TmpArr(0) = "SELECT sgstper FROM gstsummary WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        TmpSql = String.Concat(TmpArr)
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpStr = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' Here the rate is converted implicitly, as in the GSTSummaryOtherVch branch below,
                ' so the printed text is the same whichever table held the row.
                TmpStr = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then TmpStr = GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1
            End If
        Else
            ' The fallback query on GSTSummaryOtherVch runs only when gstsummary returned no
            ' matching row.
            TmpArr(0) = "SELECT sgstper FROM GSTSummaryOtherVch WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
            TmpSql = String.Concat(TmpArr)
            If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
            GlobalConntion.KP_DBFY_Rs.Open(TmpSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                    ' A negative rate is turned positive here, just as in the first branch, so -9
                    ' prints as "9".
                    TmpStr = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
                    If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then TmpStr = GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1
                End If
            End If
        End If
        ' TmpStr is still empty if neither table had a matching non-null sgstper, so the function
        ' returns an empty string.
        BuildString = TmpStr
        Return BuildString
    End Function

End Class
