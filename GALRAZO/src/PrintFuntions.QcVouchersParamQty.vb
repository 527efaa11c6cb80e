' Builds the display strings that the quality-check voucher printouts use, with one small query
' per call. Each call runs on the shared KP_DBFY_Conn connection and reads the first row of the
' shared KP_DBFY_Rs recordset. The description functions read a text column of VchQCItems, keyed
' by voucher code and item serial number. The voucher functions find the tran1 voucher linked
' through ExternalVchCode for a given QCType and format its type, series name, number and date.
' The parameter functions read one numeric column of VchQCItems_Parameter and pass it to a
' quantity formatter. Every function closes and reopens the same recordset, so no call may come
' while other code is still reading KP_DBFY_Rs.
Imports ADODB
Imports VB = Microsoft.VisualBasic


Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns DesAccMat1 from the VchQCItems row for this voucher code and item serial number.
    ''' Only the first returned row is read, and a missing row gives an empty string.
    ''' </summary>
    Public Function QC_Accepted_Desc_1(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String

        Dim TMPDesAcc1 As String = ""
        Dim SQRY As String
        SQRY = "select DesAccMat1 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        ' State 1 means the recordset is open. It must be closed before Open, because ADO refuses
        ' to open a recordset that is already open. Closing it also drops whatever row an earlier
        ' caller was positioned on.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Accepted_Desc_1 = ""
        ' With no matching row, the empty string set at the start is returned. A DBNull value is
        ' skipped rather than converted, so it gives the same empty result.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc1 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPDesAcc1
    End Function
    ''' <summary>
    ''' Works exactly like QC_Accepted_Desc_1, but reads the DesAccMat2 column instead.
    ''' </summary>
    Public Function QC_Accepted_Desc_2(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String

        Dim TMPDesAcc2 As String = ""
        Dim SQRY As String
        SQRY = "select DesAccMat2 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Accepted_Desc_2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc2 = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPDesAcc2
    End Function
    ''' <summary>
    ''' Describes the tran1 voucher whose ExternalVchCode equals TMPVCHCODE and whose QCType is 1,
    ''' and labels it "Shortage Vch".
    ''' </summary>
    Public Function QC_Short_Vch(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String


        Dim TMPDesAcc2 As String = ""
        ' The correlated subquery turns SeriesCode into its master1 name, returned as SCName, so
        ' the series name comes back in the same row.
        Dim SQRY As String = "SELECT Vchtype,SeriesCode,VchNo,Dated,(select name from master1 where code=tran1.SeriesCode) as SCName FROM tran1 where ExternalVchCode = " & TMPVCHCODE & " and QCType = 1 "

        Dim TmpSeries As String
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Short_Vch = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            'Vch Type 
            If (KP_DBFY_Rs.Fields("Vchtype").Value = 11) Then
                TmpSeries = "Delivery Note"
            ElseIf (KP_DBFY_Rs.Fields("Vchtype").Value = 5) Then
                TmpSeries = "Stock Transfer"
            ElseIf (KP_DBFY_Rs.Fields("Vchtype").Value = 8) Then
                TmpSeries = "Stock Journal"
            End If
            ' Example: type 5, series name Main and VchNo " 42 " give "Shortage Vch : (Stock
            ' Transfer; Series - Main ; Vch No - 42". Trim strips the padding around the number.
            TMPDesAcc2 = "Shortage Vch : (" & TmpSeries & "; Series - " & KP_DBFY_Rs.Fields("SCName").Value & " ; Vch No - " & Trim(KP_DBFY_Rs.Fields("VchNo").Value)
            ' Adds the date as day, three-letter month and four-digit year, joined by hyphens,
            ' then closes the parenthesis that the previous line opened.
            TMPDesAcc2 = TMPDesAcc2 & " ; Dated - " & Format(KP_DBFY_Rs.Fields("Dated").Value, "dd-MMM-yyyy") & " )"
        End If
        Return TMPDesAcc2
    End Function

    ''' <summary>
    ''' Built the same way as QC_Short_Vch, but for the QCType 2 voucher, and labelled "Rejected
    ''' Vch".
    ''' </summary>
    Public Function QC_Rejected_Vch(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String

        Dim TMPDesAcc2 As String = ""
        ' If several tran1 rows match, only the first one in recordset order is described.
        Dim SQRY As String = "SELECT Vchtype,SeriesCode,VchNo,Dated,(select name from master1 where code=tran1.SeriesCode) as SCName FROM tran1 where ExternalVchCode = " & TMPVCHCODE & " and QCType = 2 "

        Dim TmpSeries As String
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Rejected_Vch = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Uses the same type-to-label mapping as QC_Short_Vch. An unknown type again leaves
            ' the label empty.
            If (KP_DBFY_Rs.Fields("Vchtype").Value = 11) Then
                TmpSeries = "Delivery Note"
            ElseIf (KP_DBFY_Rs.Fields("Vchtype").Value = 5) Then
                TmpSeries = "Stock Transfer"
            ElseIf (KP_DBFY_Rs.Fields("Vchtype").Value = 8) Then
                TmpSeries = "Stock Journal"
            End If
            TMPDesAcc2 = "Rejected Vch : (" & TmpSeries & "; Series - " & KP_DBFY_Rs.Fields("SCName").Value & " ; Vch No - " & Trim(KP_DBFY_Rs.Fields("VchNo").Value)
            TMPDesAcc2 = TMPDesAcc2 & " ; Dated - " & Format(KP_DBFY_Rs.Fields("Dated").Value, "dd-MMM-yyyy") & " )"
        End If
        Return TMPDesAcc2
    End Function
    ''' <summary>
    ''' Built the same way for the QCType 3 voucher, labelled "Rework Vch". TmpSeries starts as
    ''' empty text here, so unknown types give the same output as in the other two voucher
    ''' functions.
    ''' </summary>
    Public Function QC_Rework_Vch(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String

        Dim TMPDesAcc2 As String = ""
        Dim TmpSeries As String = ""
        Dim SQRY As String = "SELECT Vchtype,SeriesCode,VchNo,Dated,(select name from master1 where code=tran1.SeriesCode) as SCName FROM tran1 where ExternalVchCode = " & TMPVCHCODE & " and QCType = 3 "


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Rework_Vch = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            'Vch Type 
            If (KP_DBFY_Rs.Fields("Vchtype").Value = 11) Then
                TmpSeries = "Delivery Note"
            ElseIf (KP_DBFY_Rs.Fields("Vchtype").Value = 5) Then
                TmpSeries = "Stock Transfer"
            ElseIf (KP_DBFY_Rs.Fields("Vchtype").Value = 8) Then
                TmpSeries = "Stock Journal"
            End If
            ' Same layout as the shortage and rejected strings; only the leading label differs.
            TMPDesAcc2 = "Rework Vch : (" & TmpSeries & "; Series - " & KP_DBFY_Rs.Fields("SCName").Value & " ; Vch No - " & Trim(KP_DBFY_Rs.Fields("VchNo").Value)
            TMPDesAcc2 = TMPDesAcc2 & " ; Dated - " & Format(KP_DBFY_Rs.Fields("Dated").Value, "dd-MMM-yyyy") & " )"
        End If
        Return TMPDesAcc2
    End Function

    ''' <summary>
    ''' Parameter rows are keyed by voucher code, item serial number (TMPSrNo) and parameter serial
    ''' number (TempSrno1). This function returns column V1, formatted by KPMainQtyFormat.
    ''' </summary>
    Public Function QC_Param_Rec_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String

        Dim TMPDesAcc2 As String = ""
        ' All three key values are concatenated straight into the query text. They are Long, so
        ' they appear as plain integers.
        Dim SQRY As String = "select V1 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Param_Rec_Main_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The formatter runs only for a non-null value. A null quantity therefore prints as an
            ' empty string, not as a formatted zero.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc2 = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return TMPDesAcc2
    End Function
    ''' <summary>
    ''' Same lookup as QC_Param_Rec_Main_Qty, but reads V2 and formats it with KPAltQtyFormat.
    ''' </summary>
    Public Function QC_Param_Rec_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String

        Dim TMPDesAcc2 As String = ""
        Dim SQRY As String = "select V2 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Param_Rec_Alt_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc2 = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return TMPDesAcc2
    End Function
    ''' <summary>
    ''' Same lookup, reading V3 and formatting it with KPSubQtyFormat. V1, V2 and V3 together form
    ''' the received main, alt and sub set.
    ''' </summary>
    Public Function QC_Param_Rec_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String

        Dim TMPDesAcc2 As String = ""
        Dim SQRY As String = "select V3 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Param_Rec_Sub_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc2 = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return TMPDesAcc2
    End Function

    ''' <summary>
    ''' The short set uses columns V11, V12 and V13, paired with the main, alt and sub formatters.
    ''' This function reads V11 through KPMainQtyFormat.
    ''' </summary>
    Public Function QC_Param_Short_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String

        Dim TMPDesAcc2 As String = ""
        Dim SQRY As String = "select V11 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Param_Short_Main_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc2 = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return TMPDesAcc2
    End Function
    ''' <summary>
    ''' Reads V12 and formats it with KPAltQtyFormat.
    ''' </summary>
    Public Function QC_Param_Short_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String

        Dim TMPDesAcc2 As String = ""
        Dim SQRY As String = "select V12 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Param_Short_Alt_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc2 = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return TMPDesAcc2
    End Function
    ''' <summary>
    ''' Reads V13 and formats it with KPSubQtyFormat. This completes the short set.
    ''' </summary>
    Public Function QC_Param_Short_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String

        Dim TMPDesAcc2 As String = ""
        Dim SQRY As String = "select V13 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Param_Short_Sub_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc2 = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return TMPDesAcc2
    End Function

    ''' <summary>
    ''' The rejected set uses columns V14, V15 and V16, paired the same way. This function reads V14
    ''' through KPMainQtyFormat.
    ''' </summary>
    Public Function QC_Param_Rejected_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String

        Dim TMPDesAcc2 As String = ""
        Dim SQRY As String = "select V14 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Param_Rejected_Main_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc2 = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return TMPDesAcc2
    End Function
    ''' <summary>
    ''' Reads V15 and formats it with KPAltQtyFormat.
    ''' </summary>
    Public Function QC_Param_Rejected_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String

        Dim TMPDesAcc2 As String = ""
        Dim SQRY As String = "select V15 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Param_Rejected_Alt_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc2 = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return TMPDesAcc2
    End Function
    ''' <summary>
    ''' Reads V16 and formats it with KPSubQtyFormat.
    ''' </summary>
    Public Function QC_Param_Rejected_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String

        Dim TMPDesAcc2 As String = ""
        Dim SQRY As String = "select V16 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Param_Rejected_Sub_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc2 = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return TMPDesAcc2
    End Function

    ''' <summary>
    ''' The accepted set uses V17 and V18 for main and alt quantities. This function reads V17
    ''' through KPMainQtyFormat.
    ''' </summary>
    Public Function QC_Param_Accepted_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String

        Dim TMPDesAcc2 As String = ""
        Dim SQRY As String = "select V17 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Param_Accepted_Main_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc2 = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return TMPDesAcc2
    End Function
    ''' <summary>
    ''' Reads V18 and formats it with KPAltQtyFormat. This is the alt-quantity half of the accepted
    ''' set.
    ''' </summary>
    Public Function QC_Param_Accepted_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String

        Dim TMPDesAcc2 As String = ""
        Dim SQRY As String = "select V18 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""


        ' Like every function here, it reuses KP_DBFY_Rs. The value must be used before the next
        ' lookup replaces the recordset contents.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Param_Accepted_Alt_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPDesAcc2 = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return TMPDesAcc2
    End Function
End Class
