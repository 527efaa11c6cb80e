' Reads per-line details of a finished-goods voucher for printing, and returns each as a string,
' empty when nothing is found. Every function builds a SQL string from the voucher code and a
' serial number. It runs the query on the shared ADO recordset KP_DBFY_Rs over KP_DBFY_Conn and
' reads column 0 of the first row. The FG_ParamN_Value and FG_ParamN_Name functions come in
' numbered pairs: Para1 to Para5 hold stored codes, and p1 to p5 in parameterconfig hold the
' matching labels. Each call closes KP_DBFY_Rs before reopening it, so a caller that is still
' looping over that recordset loses its rows.
Imports BaseClsFatory_NameSpace
Imports System.Drawing.Printing

Imports System.Drawing.Imaging

Partial Public Class PrintFuntions


    ''' <summary>
    ''' Returns TrackingID from the FGParameterDetails row with srno fixed at 1 for this voucher and
    ''' item serial, or "" when the row is missing or the value is null.
    ''' </summary>
    Public Function FG_Param_TrackingID(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpStr As String = ""
        Dim sSql As String = " select TrackingID from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""
        ' The recordset is shared across all these functions, and State 1 means it is open;
        ' reopening an open ADO recordset raises an error, so it is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' In ADO, cursor type 1 is a keyset cursor and lock type 3 is optimistic locking; the
        ' later Name and Remark functions open with cursor type 2, a dynamic cursor.
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the first row is read, and a null field leaves the result at "".
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then tmpStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return tmpStr
    End Function

    ''' <summary>
    ''' Returns LotNo from the same srno=1 FGParameterDetails row that FG_Param_TrackingID reads.
    ''' </summary>
    Public Function FG_Param_LotNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpStr As String = ""
        Dim sSql As String = " select LotNo from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The field value is assigned with no IsDBNull test.
            tmpStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return tmpStr
    End Function

    ''' <summary>
    ''' Resolves the Supplier code stored on the srno=1 detail row to its name in master1.
    ''' </summary>
    Public Function FG_Param_Supplier(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpStr As String = ""
        ' The inner select yields the supplier code, and the outer select matches it against
        ' master1.code; if several master1 rows match, only the first name is returned.
        Dim sSql As String = "select name from master1 where code in ( select Supplier from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            tmpStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return tmpStr
    End Function

    ''' <summary>
    ''' Returns the display text for parameter 1, which is stored as a code in column Para1.
    ''' </summary>
    Public Function FG_Param1_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpStr As String = ""
        Dim sSql As String = " select Para1 from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The raw code is converted with CStr and passed to MasterParameterCode2Name; a null
            ' Para1 skips that call and yields "".
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then tmpStr = MasterParameterCode2Name(CStr(KP_DBFY_Rs.Fields(0).Value))
        End If
        Return tmpStr
    End Function

    ''' <summary>
    ''' Same lookup as FG_Param1_Value, reading Para2.
    ''' </summary>
    Public Function FG_Param2_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpStr As String = ""
        Dim sSql As String = " select Para2 from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then tmpStr = MasterParameterCode2Name(CStr(KP_DBFY_Rs.Fields(0).Value))
        End If
        Return tmpStr
    End Function

    ''' <summary>
    ''' Same lookup as FG_Param1_Value, reading Para3.
    ''' </summary>
    Public Function FG_Param3_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpStr As String = ""
        Dim sSql As String = " select Para3 from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then tmpStr = MasterParameterCode2Name(CStr(KP_DBFY_Rs.Fields(0).Value))
        End If
        Return tmpStr
    End Function

    ''' <summary>
    ''' Same lookup as FG_Param1_Value, reading Para4.
    ''' </summary>
    Public Function FG_Param4_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpStr As String = ""
        Dim sSql As String = " select Para4 from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then tmpStr = MasterParameterCode2Name(CStr(KP_DBFY_Rs.Fields(0).Value))
        End If
        Return tmpStr
    End Function

    ''' <summary>
    ''' Same lookup as FG_Param1_Value, reading Para5.
    ''' </summary>
    Public Function FG_Param5_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpStr As String = ""
        Dim sSql As String = " select Para5 from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then tmpStr = MasterParameterCode2Name(CStr(KP_DBFY_Rs.Fields(0).Value))
        End If
        Return tmpStr
    End Function

    ''' <summary>
    ''' Returns the label for parameter 1 by reading column p1 of parameterconfig, either from the
    ''' item's parent-group row or from the row with itemgrpcode -1.
    ''' </summary>
    Public Function FG_Param1_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim DefaultName As String = ""
        Dim v11 As Integer = 0
        ' The query walks from the detail row to its itemcode, from the item to its parentgrp in
        ' master1, and then reads V11 on that group's master1 row.
        Dim sSql As String = " select V11 from master1 where code in (select parentgrp from master1 where code in (select itemcode from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & "  )) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                v11 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' v11 stays 0 when no row is found, when V11 is null, or when V11 is 0, and all three
        ' cases use the itemgrpcode -1 row. For example, V11 = 1 selects the row keyed by the
        ' parent group code instead.
        If v11 = 0 Then
            sSql = "select p1 from parameterconfig where itemgrpcode=-1 "
        Else
            ' When the group has no parameterconfig row, the function returns "" and does not fall
            ' back to the -1 row.
            sSql = "select p1 from parameterconfig where itemgrpcode in (select parentgrp from master1 where code in (select itemcode from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & "  )) "
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                DefaultName = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return DefaultName
    End Function

    ''' <summary>
    ''' Same two-step lookup as FG_Param1_Name, reading column p2.
    ''' </summary>
    Public Function FG_Param2_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim DefaultName As String = ""
        Dim v11 As Integer = 0
        Dim sSql As String = " select V11 from master1 where code in (select parentgrp from master1 where code in (select itemcode from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & "  )) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                v11 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        If v11 = 0 Then
            sSql = "select p2 from parameterconfig where itemgrpcode=-1 "
        Else
            sSql = "select p2 from parameterconfig where itemgrpcode in (select parentgrp from master1 where code in (select itemcode from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & "  )) "
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                DefaultName = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return DefaultName
    End Function

    ''' <summary>
    ''' Same two-step lookup as FG_Param1_Name, reading column p3.
    ''' </summary>
    Public Function FG_Param3_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim DefaultName As String = ""
        Dim v11 As Integer = 0
        Dim sSql As String = " select V11 from master1 where code in (select parentgrp from master1 where code in (select itemcode from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & "  )) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                v11 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        If v11 = 0 Then
            sSql = "select p3 from parameterconfig where itemgrpcode=-1 "
        Else
            sSql = "select p3 from parameterconfig where itemgrpcode in (select parentgrp from master1 where code in (select itemcode from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & "  )) "
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                DefaultName = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return DefaultName
    End Function

    ''' <summary>
    ''' Same two-step lookup as FG_Param1_Name, reading column p4.
    ''' </summary>
    Public Function FG_Param4_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim DefaultName As String = ""
        Dim v11 As Integer = 0
        Dim sSql As String = " select V11 from master1 where code in (select parentgrp from master1 where code in (select itemcode from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & "  )) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                v11 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        If v11 = 0 Then
            sSql = "select p4 from parameterconfig where itemgrpcode=-1 "
        Else
            sSql = "select p4 from parameterconfig where itemgrpcode in (select parentgrp from master1 where code in (select itemcode from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & "  )) "
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                DefaultName = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return DefaultName
    End Function

    ''' <summary>
    ''' Same two-step lookup as FG_Param1_Name, reading column p5.
    ''' </summary>
    Public Function FG_Param5_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim DefaultName As String = ""
        Dim v11 As Integer = 0
        Dim sSql As String = " select V11 from master1 where code in (select parentgrp from master1 where code in (select itemcode from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & "  )) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                v11 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        If v11 = 0 Then
            sSql = "select p5 from parameterconfig where itemgrpcode=-1 "
        Else
            sSql = "select p5 from parameterconfig where itemgrpcode in (select parentgrp from master1 where code in (select itemcode from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & "  )) "
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                DefaultName = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return DefaultName
    End Function

    ''' <summary>
    ''' Returns T22 of the TRAN2 row with TRANTYPE 1 for this voucher, or "" when no row exists or
    ''' T22 is null.
    ''' </summary>
    Public Function Item_Work_Order_Remark1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpStr1 As String = ""
        ' Here TMPSRNO is matched against TRAN2.SRNO, while the FG_ functions match it against
        ' FGParameterDetails.itemsrno with srno fixed at 1.
        Dim sSql As String = "SELECT T22 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        Dim tmpStr As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                tmpStr1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpStr1
    End Function

    ''' <summary>
    ''' Same as Item_Work_Order_Remark1, returning column T23 instead of T22.
    ''' </summary>
    Public Function Item_Work_Order_Remark2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpStr1 As String = ""
        Dim sSql As String = "SELECT T23 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        Dim tmpStr As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                tmpStr1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpStr1
    End Function

    ''' <summary>
    ''' Sums V56 × V1 over every TRANTYPE 1 row of the voucher and returns the absolute total as a
    ''' formatted string.
    ''' </summary>
    Public Function MRP_Total_Item_MU(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpStr As String = ""
        ' TMPSRNO is not used in the filter, so the result covers all lines of the voucher rather
        ' than one item.
        Dim sSql As String = "SELECT V56,V1 FROM TRAN2 WHERE TRANTYPE=1 " & _
                " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, 2, 3)
        Dim tmpStr1 As String = ""
        Dim Net_Wt_Gm As Double = 0
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The RecordCount test above skips the loop when no rows are found, so an empty
            ' voucher formats a total of 0.
            Do While Not KP_DBFY_Rs.EOF
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    ' Rows with a null V56 add nothing. For example, rows (V56 = 10, V1 = 2) and
                    ' (V56 = -5, V1 = 3) give 20 + (-15) = 5.
                    Net_Wt_Gm = Net_Wt_Gm + (CDbl(KP_DBFY_Rs.Fields(0).Value) * CDbl(KP_DBFY_Rs.Fields(1).Value))
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        ' A negative total has its sign flipped, so a sum of -7.5 is formatted as 7.5.
        If Net_Wt_Gm < 0 Then Net_Wt_Gm = Net_Wt_Gm * -1
        ' The final string comes from NumToWords.KPCurrencyFormat, called with the total and the
        ' argument 2.
        tmpStr = NumToWords.KPCurrencyFormat(Net_Wt_Gm, 2)
        Return tmpStr
    End Function


End Class
