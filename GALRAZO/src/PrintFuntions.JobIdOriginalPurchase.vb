' Looks up the values a voucher print needs from the database behind KP_DBFY_Conn: parameter-wise
' quantity totals, names for prefixed master codes, job ids with due dates, original purchase bill
' details and linked order numbers. Each method builds a SQL string from its arguments, opens an
' ADODB recordset and reads the result into its return value. GetSizeQty and MasterOptFldCode2Name
' open and close their own recordset. The other lookups share KP_DBFY_Rs: each one closes it if it
' is open, reopens it with its own query and leaves it open, so the next caller's State check is
' what releases it. Multi-row results are joined with " , ", and dates are formatted dd-MM-yyyy.
Option Strict Off
Option Explicit On
Imports System
Imports VB = Microsoft.VisualBasic
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Sums MainQty over ItemParameterDetails for one voucher line. Parameter slot P_SQ must equal
    ''' the prefixed master code of P_P1, and the other four slots must equal those fields of the
    ''' current ParamDet row. It has no declared return type, so under Option Strict Off the result
    ''' is an Object holding the sum or "".
    ''' </summary>
    Private Function GetSizeQty(ByVal P_VchCode As String, ByVal P_ItemSrNo As String, ByVal P_SQ As Integer, ByVal GrpCode As String,
                            ByVal P_P1 As String, ByVal ParamDet As ADODB.Recordset)
        ' Despite its name, this variable carries the summed quantity, not a barcode.
        Dim BarcodeNo As String = ""
        Dim rptSQ As ADODB.Recordset
        Dim realSQL = ""
        Dim P1 As String
        Dim TQTY = "@#@#@#"

        ' The "@#@#@#" prefix marks a stored master code. MasterOptFldCode2Name removes the same
        ' prefix when turning a code back into a name, so both sides must use identical text.
        TQTY = TQTY & MasterParaName2Code(P_P1, P_SQ, 0, GrpCode)

        rptSQ = New ADODB.Recordset
        P1 = ""
        With rptSQ
            ' P_SQ selects which ParaN column is compared with TQTY. The branches cover only 1 to
            ' 5, and each one pins the remaining four slots to the ParamDet row.
            If (P_SQ = 1) Then
                'SumOf(MainQty) for Total Qty of above Sr.in printing & Dispaly on lefthand top with size code for BarCode
                realSQL = "Select     Sum(MainQty) as MQ   From ItemParameterDetails Where  VchCode=" & P_VchCode
                realSQL = realSQL & " and ItemSrNo=" & P_ItemSrNo & " and Para1='" & TQTY & "'"   'Qapl code 
                ' Appending "" turns a DBNull field into an empty string, and Replace doubles any
                ' apostrophe so the value stays inside its SQL quotes. For example, O'Neil becomes
                ' O''Neil.
                realSQL = realSQL & "   and Para2='" & Replace(ParamDet.Fields("Para2").Value & "", "'", "''") & "'"
                realSQL = realSQL & "   and Para3='" & Replace(ParamDet.Fields("Para3").Value & "", "'", "''") & "'"
                realSQL = realSQL & "  and Para4='" & Replace(ParamDet.Fields("Para4").Value & "", "'", "''") & "'"
                realSQL = realSQL & "  and Para5='" & Replace(ParamDet.Fields("Para5").Value & "", "'", "''") & "'"
                realSQL = realSQL & "   "
            ElseIf (P_SQ = 2) Then
                realSQL = "Select     Sum(MainQty) as MQ   From ItemParameterDetails Where  VchCode=" & P_VchCode
                realSQL = realSQL & " and ItemSrNo=" & P_ItemSrNo & " and Para2='" & TQTY & "'"   'Qapl code 
                realSQL = realSQL & "   and Para1='" & Replace(ParamDet.Fields("Para1").Value & "", "'", "''") & "'"
                realSQL = realSQL & "   and Para3='" & Replace(ParamDet.Fields("Para3").Value & "", "'", "''") & "'"
                realSQL = realSQL & "  and Para4='" & Replace(ParamDet.Fields("Para4").Value & "", "'", "''") & "'"
                realSQL = realSQL & "  and Para5='" & Replace(ParamDet.Fields("Para5").Value & "", "'", "''") & "'"
                realSQL = realSQL & "   "
            ElseIf (P_SQ = 3) Then
                realSQL = "Select     Sum(MainQty) as MQ   From ItemParameterDetails Where  VchCode=" & P_VchCode
                realSQL = realSQL & " and ItemSrNo=" & P_ItemSrNo & " and Para3='" & TQTY & "'"   'Qapl code 
                realSQL = realSQL & "   and Para1='" & Replace(ParamDet.Fields("Para1").Value & "", "'", "''") & "'"
                realSQL = realSQL & "  and Para2='" & Replace(ParamDet.Fields("Para2").Value & "", "'", "''") & "'"
                realSQL = realSQL & "    and Para4='" & Replace(ParamDet.Fields("Para4").Value & "", "'", "''") & "'"
                realSQL = realSQL & "  and Para5='" & Replace(ParamDet.Fields("Para5").Value & "", "'", "''") & "'"
                realSQL = realSQL & "   "
            ElseIf (P_SQ = 4) Then
                realSQL = "Select     Sum(MainQty) as MQ   From ItemParameterDetails Where  VchCode=" & P_VchCode
                realSQL = realSQL & " and ItemSrNo=" & P_ItemSrNo & " and Para4='" & TQTY & "'"   'Qapl code 
                realSQL = realSQL & "   and Para1='" & Replace(ParamDet.Fields("Para1").Value & "", "'", "''") & "'"
                realSQL = realSQL & "  and Para2='" & Replace(ParamDet.Fields("Para2").Value & "", "'", "''") & "'"
                realSQL = realSQL & " and Para3='" & Replace(ParamDet.Fields("Para3").Value & "", "'", "''") & "'"
                realSQL = realSQL & "    and Para5='" & Replace(ParamDet.Fields("Para5").Value & "", "'", "''") & "'"
                realSQL = realSQL & "  "
            ElseIf (P_SQ = 5) Then
                realSQL = "Select     Sum(MainQty) as MQ   From ItemParameterDetails Where  VchCode=" & P_VchCode
                realSQL = realSQL & " and ItemSrNo=" & P_ItemSrNo & " and Para5='" & TQTY & "'"   'Qapl code 
                realSQL = realSQL & "   and Para1='" & Replace(ParamDet.Fields("Para1").Value & "", "'", "''") & "'"
                realSQL = realSQL & "  and Para2='" & Replace(ParamDet.Fields("Para2").Value & "", "'", "''") & "'"
                realSQL = realSQL & "  and Para3='" & Replace(ParamDet.Fields("Para3").Value & "", "'", "''") & "'"
                realSQL = realSQL & "  and Para4='" & Replace(ParamDet.Fields("Para4").Value & "", "'", "''") & "'"
                realSQL = realSQL & "   "
            End If
            ' 3 is a client-side cursor, which gives RecordCount a real row count instead of -1.
            .CursorLocation = 3
            .Open(realSQL, KP_DBFY_Conn, 2, 3)
            If (.RecordCount > 0) Then
                ' SUM returns NULL when no rows match, so the result stays "" in that case.
                If (Not IsDBNull(.Fields(0).Value)) Then
                    BarcodeNo = .Fields(0).Value
                    ' A negative total is shown as its absolute value through KPCurrencyFormat
                    ' with 2 as the second argument. For example, -12.5 is passed as 12.5. Zero
                    ' and positive sums are returned as they came.
                    If (.Fields(0).Value < 0) Then
                        BarcodeNo = NumToWords.KPCurrencyFormat(.Fields(0).Value * -1, 2)
                    End If
                End If
            End If
            .Close()
        End With
        Return BarcodeNo
    End Function

    ''' <summary>
    ''' Turns a stored value into display text. A value starting with "@#@#@#" is treated as a
    ''' master1 code and replaced by that row's Name. Any other value is returned unchanged. For
    ''' example, "@#@#@#125" queries code 125, while "Red" comes back as "Red".
    ''' </summary>
    Public Function MasterOptFldCode2Name(ByVal Master_Code As String) As String
        ' Any runtime error jumps to ERR_HANDLER1 and returns whatever has been assigned so far,
        ' which is "" until the lookup succeeds.
        On Error GoTo ERR_HANDLER1
        Dim mRs As ADODB.Recordset
        MasterOptFldCode2Name = ""
        If (Microsoft.VisualBasic.Left(Master_Code, 6) = "@#@#@#") Then
            ' Replace removes every "@#@#@#" in the string, not only the leading one. The
            ' remaining text is placed into the SQL unquoted, so it has to read as a code value.
            Dim realSQL = "Select Name  from master1 where [code] = " & Replace(Master_Code, "@#@#@#", "") & ""
            Dim P1 = ""
            mRs = New ADODB.Recordset
            With mRs
                .CursorLocation = 3
                If (.State = 1) Then
                    .Close()
                End If
                .Open(realSQL, KP_DBFY_Conn, 2, 3)
                MasterOptFldCode2Name = ""
                ' A code with no master1 row yields "".
                If (.RecordCount > 0) Then
                    MasterOptFldCode2Name = .Fields(0).Value
                End If
            End With
        Else
            MasterOptFldCode2Name = Master_Code
        End If
' The normal path also falls through to this label, so the close-and-return below runs on both
' success and error.
ERR_HANDLER1:
        If (Not mRs Is Nothing) AndAlso mRs.State = 1 Then mRs.Close()
        Return MasterOptFldCode2Name
    End Function

    ''' <summary>
    ''' Lists every distinct jobid and due date pair recorded for the voucher. Each pair is rendered
    ''' as "jobid ; dd-MM-yyyy", and pairs are separated by " , ", for example "J1 ; &lt;date&gt; ,
    ''' J2 ; &lt;date&gt;". DISTINCT applies to the pair, so a job with two due dates appears twice.
    ''' Rows with a null jobid are skipped, and no rows gives "".
    ''' </summary>
    Public Function Job_Id_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Job_Id_Date = ""
        Dim realSQL, P1 As String
        realSQL = "select distinct jobid,duedated from vchjobdetails where vchcode=" & TMPVCHCODE & "  "
        ' KP_DBFY_Rs is shared by the lookups below, so it is closed first in case an earlier
        ' lookup left it open.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(realSQL, KP_DBFY_Conn, 2, 3)
        P1 = ""
        If (KP_DBFY_Rs.RecordCount > 0) Then
            Do While (Not KP_DBFY_Rs.EOF)
                If KP_DBFY_Rs.RecordCount = 1 Then
                    If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then
                        Job_Id_Date = KP_DBFY_Rs.Fields(0).Value & " ; " & Format(KP_DBFY_Rs.Fields(1).Value, "dd-MM-yyyy")
                    End If
                Else
                    If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then

                        ' The first non-null jobid starts the list, and later ones are appended
                        ' with " , ". This prevents a leading separator.
                        If (Len(Trim(Job_Id_Date))) = 0 Then
                            Job_Id_Date = KP_DBFY_Rs.Fields(0).Value & " ; " & Format(KP_DBFY_Rs.Fields(1).Value, "dd-MM-yyyy")
                        ElseIf Len(Trim(Job_Id_Date)) > 0 Then
                            Job_Id_Date = Job_Id_Date & " , " & KP_DBFY_Rs.Fields(0).Value & " ; " & Format(KP_DBFY_Rs.Fields(1).Value, "dd-MM-yyyy")
                        End If
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
    End Function
    ''' <summary>
    ''' Works the same way as Job_Id_Date but lists only the distinct jobids for the voucher, with
    ''' no dates. For example, it may return "J1 , J2".
    ''' </summary>
    Public Function Job_Id(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Job_Id = ""
        Dim realSQL, P1 As String
        realSQL = "select distinct jobid from vchjobdetails where vchcode=" & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(realSQL, KP_DBFY_Conn, 2, 3)
        P1 = ""
        If (KP_DBFY_Rs.RecordCount > 0) Then
            Do While (Not KP_DBFY_Rs.EOF)
                If KP_DBFY_Rs.RecordCount = 1 Then
                    If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then
                        Job_Id = KP_DBFY_Rs.Fields(0).Value
                    End If
                Else
                    If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then
                        If (Len(Trim(Job_Id))) = 0 Then
                            Job_Id = KP_DBFY_Rs.Fields(0).Value
                        ElseIf Len(Trim(Job_Id)) > 0 Then
                            Job_Id = Job_Id & " , " & KP_DBFY_Rs.Fields(0).Value
                        End If
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
    End Function


    ''' <summary>
    ''' Works like Job_Id_Date but narrows the rows to one item line by also filtering on ItemSrNo =
    ''' TMPSRNO. A voucher holding jobs on several lines therefore reports only the jobs of that
    ''' line.
    ''' </summary>
    Public Function Job_Id_Date_Adjust(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Job_Id_Date_Adjust = ""
        Dim realSQL, P1 As String
        realSQL = "select distinct jobid,duedated from vchjobdetails where vchcode=" & TMPVCHCODE & " and ItemSrNo=" & TMPSRNO & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(realSQL, KP_DBFY_Conn, 2, 3)
        P1 = ""
        If (KP_DBFY_Rs.RecordCount > 0) Then
            Do While (Not KP_DBFY_Rs.EOF)
                If KP_DBFY_Rs.RecordCount = 1 Then
                    If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then
                        Job_Id_Date_Adjust = KP_DBFY_Rs.Fields(0).Value & " ; " & Format(KP_DBFY_Rs.Fields(1).Value, "dd-MM-yyyy")
                    End If
                Else
                    If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then
                        If (Len(Trim(Job_Id_Date_Adjust))) = 0 Then
                            Job_Id_Date_Adjust = KP_DBFY_Rs.Fields(0).Value & " ; " & Format(KP_DBFY_Rs.Fields(1).Value, "dd-MM-yyyy")
                        ElseIf Len(Trim(Job_Id_Date_Adjust)) > 0 Then
                            Job_Id_Date_Adjust = Job_Id_Date_Adjust & " , " & KP_DBFY_Rs.Fields(0).Value & " ; " & Format(KP_DBFY_Rs.Fields(1).Value, "dd-MM-yyyy")
                        End If
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
    End Function

    ''' <summary>
    ''' Line-level version of Job_Id. It lists distinct jobids for one voucher and ItemSrNo, joined
    ''' with " , ".
    ''' </summary>
    Public Function Job_Id_Adjust(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Job_Id_Adjust = ""
        Dim realSQL, P1 As String
        realSQL = "select distinct jobid from vchjobdetails where vchcode=" & TMPVCHCODE & " and ItemSrNo=" & TMPSRNO & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(realSQL, KP_DBFY_Conn, 2, 3)
        P1 = ""
        If (KP_DBFY_Rs.RecordCount > 0) Then
            Do While (Not KP_DBFY_Rs.EOF)
                If KP_DBFY_Rs.RecordCount = 1 Then
                    If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then
                        Job_Id_Adjust = KP_DBFY_Rs.Fields(0).Value
                    End If
                Else
                    If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then
                        If (Len(Trim(Job_Id_Adjust))) = 0 Then
                            Job_Id_Adjust = KP_DBFY_Rs.Fields(0).Value
                        ElseIf Len(Trim(Job_Id_Adjust)) > 0 Then
                            Job_Id_Adjust = Job_Id_Adjust & " , " & KP_DBFY_Rs.Fields(0).Value
                        End If
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
    End Function


    ''' <summary>
    ''' Returns PurcBillNo from the first Tran1 row of the voucher, or "" when there is no row or
    ''' the value is null.
    ''' </summary>
    Public Function Original_Purchase_BillNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim realSQL, P1 As String
        Original_Purchase_BillNo = ""
        realSQL = "select PurcBillNo from Tran1 where vchcode=" & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(realSQL, KP_DBFY_Conn, 2, 3)
        P1 = ""
        If (KP_DBFY_Rs.RecordCount > 0) Then
            If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then
                Original_Purchase_BillNo = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Same Tran1 lookup for PurcBillDate, formatted dd-MM-yyyy. A null or missing date gives "".
    ''' </summary>
    Public Function Original_Purchase_BillDate(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim realSQL, P1 As String
        Original_Purchase_BillDate = ""
        realSQL = "select PurcBillDate from Tran1 where vchcode=" & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(realSQL, KP_DBFY_Conn, 2, 3)
        P1 = ""
        If (KP_DBFY_Rs.RecordCount > 0) Then
            If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then
                Original_Purchase_BillDate = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
    End Function
    ''' <summary>
    ''' Same Tran1 lookup for PurcDesofGoods, returned as stored.
    ''' </summary>
    Public Function Original_Purchase_GoodsDesc(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim realSQL, P1 As String
        Original_Purchase_GoodsDesc = ""
        realSQL = "select PurcDesofGoods from Tran1 where vchcode=" & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(realSQL, KP_DBFY_Conn, 2, 3)
        P1 = ""
        If (KP_DBFY_Rs.RecordCount > 0) Then
            If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then
                Original_Purchase_GoodsDesc = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Finds the vchno values of other rows that share a refcode with this voucher. The inner query
    ''' collects the refcodes this voucher holds with method=2. The outer query returns rows
    ''' carrying those refcodes with method=1 and RecType=18.
    ''' </summary>
    Public Function Purchase_Order_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim realSQL, P1 As String
        Purchase_Order_No = ""
        realSQL = "select distinct vchno from vchitemref where refcode in( select refcode from vchitemref where vchcode=" & TMPVCHCODE & " and method=2) and method=1 and RecType=18 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(realSQL, KP_DBFY_Conn, 2, 3)
        P1 = ""
        If (KP_DBFY_Rs.RecordCount > 0) Then
            Do While (Not KP_DBFY_Rs.EOF)
                If KP_DBFY_Rs.RecordCount = 1 Then
                    If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then
                        ' Each vchno is trimmed before being joined with " , ", so values padded
                        ' with spaces do not leave gaps in the list.
                        Purchase_Order_No = Trim(KP_DBFY_Rs.Fields(0).Value)
                    End If
                Else
                    If (Not IsDBNull(KP_DBFY_Rs.Fields(0).Value)) Then
                        If (Len(Trim(Purchase_Order_No))) = 0 Then
                            Purchase_Order_No = Trim(KP_DBFY_Rs.Fields(0).Value)
                        ElseIf Len(Trim(Purchase_Order_No)) > 0 Then
                            Purchase_Order_No = Purchase_Order_No & " , " & Trim(KP_DBFY_Rs.Fields(0).Value)
                        End If
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
    End Function

End Class
