' Each public function reads one column of the VchQCItems row picked out by a voucher code and
' serial number, and returns it as a string for printing. Quantity columns V3 and V11 to V22 pass
' through KPMainQtyFormat, KPAltQtyFormat or KPSubQtyFormat. Narration and description columns are
' returned as stored. Every function reuses the shared recordset KP_DBFY_Rs on KP_DBFY_Conn and
' closes it first if it is open, so each call throws away whatever the previous call left there. A
' missing row or a database null gives an empty string.
Imports ADODB
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns column V3 through the sub-quantity formatter, on its own rather than as part of a
    ''' main, alt and sub trio.
    ''' </summary>
    Public Function QC_Rec_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Rec_Sub_Qty = ""
        Dim SQ As String
        ' Both keys are Long, so the query holds plain digits. For voucher code 105 and serial 2
        ' it ends with "where Vchcode=105 and SrNo=2". The trailing & "" adds nothing.
        SQ = "select V3 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        ' State 1 is adStateOpen, and ADO raises an error when Open is called on a recordset that
        ' is already open, so the previous call's result is closed first. Once this runs, no
        ' caller can go on reading the row from an earlier call.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The recordset is opened with a dynamic cursor and optimistic locking, but the function
        ' only reads the first field of the current row.
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' The result is reset here, so it stays empty unless the checks below find a non-null
        ' value.
        QC_Rec_Sub_Qty = ""
        ' The field is read only when the count is positive. Zero rows, or -1 where the provider
        ' cannot report a count for this cursor type, leave the result empty. If several rows
        ' share the same voucher code and serial, only the first one is used.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null column gives an empty string instead of passing DBNull to the formatter.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The result is whatever KPSubQtyFormat returns for the raw V3 value.
                QC_Rec_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Short quantities sit in V11 to V13. Each outcome group uses three consecutive columns in
    ''' main, alt, sub order, and each column goes to the formatter with the matching name.
    ''' </summary>
    Public Function QC_Short_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Short_Main_Qty = ""
        Dim SQ As String
        SQ = "select V11 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        ' This is the same shared recordset used by every other getter, so interleaved calls close
        ' each other's results.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Short_Main_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Main-slot columns V11, V14, V17 and V20 all use KPMainQtyFormat.
                QC_Short_Main_Qty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' V12 is the alt slot of the short group, one column after its main quantity.
    ''' </summary>
    Public Function QC_Short_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Short_Alt_Qty = ""
        Dim SQ As String
        SQ = "select V12 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Short_Alt_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Alt-slot columns V12, V15, V18 and V21 all use KPAltQtyFormat.
                QC_Short_Alt_Qty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' V13 completes the short group and, like V3, goes through the sub-quantity formatter.
    ''' </summary>
    Public Function QC_Short_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Short_Sub_Qty = ""
        Dim SQ As String
        SQ = "select V13 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Short_Sub_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Sub-slot columns V13, V16, V19 and V22 all use KPSubQtyFormat, as does V3.
                QC_Short_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Rejected quantities continue the three-column pattern with V14 as main, V15 as alt and V16
    ''' as sub.
    ''' </summary>
    Public Function QC_Rejected_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Rejected_Main_Qty = ""
        Dim SQ As String
        SQ = "select V14 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Rejected_Main_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Rejected_Main_Qty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' V15 is the rejected alt quantity, the middle slot of the rejected trio.
    ''' </summary>
    Public Function QC_Rejected_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Rejected_Alt_Qty = ""
        Dim SQ As String
        SQ = "select V15 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Rejected_Alt_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Rejected_Alt_Qty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' V16 is the rejected sub quantity, the last column before the accepted group starts.
    ''' </summary>
    Public Function QC_Rejected_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Rejected_Sub_Qty = ""
        Dim SQ As String
        SQ = "select V16 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Rejected_Sub_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Rejected_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Accepted quantities are V17 to V19. The column number is 11 plus 3 times the group index
    ''' plus the slot. Short is group 0, rejected 1, accepted 2 and rework 3, and main, alt and sub
    ''' are slots 0 to 2. So accepted alt is 11 + 6 + 1, giving V18.
    ''' </summary>
    Public Function QC_Accepted_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Accepted_Main_Qty = ""
        Dim SQ As String
        SQ = "select V17 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Accepted_Main_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Accepted_Main_Qty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' V18 is the accepted alt quantity, matching the worked number above.
    ''' </summary>
    Public Function QC_Accepted_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Accepted_Alt_Qty = ""
        Dim SQ As String
        SQ = "select V18 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Accepted_Alt_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Accepted_Alt_Qty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' V19 is the accepted sub quantity.
    ''' </summary>
    Public Function QC_Accepted_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Accepted_Sub_Qty = ""
        Dim SQ As String
        SQ = "select V19 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Accepted_Sub_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Accepted_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' The rework group is the last trio: V20 main, V21 alt and V22 sub. It is group index 3, so 11
    ''' + 9 gives V20.
    ''' </summary>
    Public Function QC_ReWork_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_ReWork_Main_Qty = ""
        Dim SQ As String
        SQ = "select V20 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_ReWork_Main_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_ReWork_Main_Qty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' V21 is the rework alt quantity.
    ''' </summary>
    Public Function QC_ReWork_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_ReWork_Alt_Qty = ""
        Dim SQ As String
        SQ = "select V21 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_ReWork_Alt_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_ReWork_Alt_Qty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' V22 is the rework sub quantity, the highest numbered quantity column read here.
    ''' </summary>
    Public Function QC_ReWork_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_ReWork_Sub_Qty = ""
        Dim SQ As String
        SQ = "select V22 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_ReWork_Sub_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_ReWork_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' The text getters from here on skip the formatters. The field value is assigned directly and
    ''' converted to String by Visual Basic's implicit conversion, so the value comes back in its
    ''' default string form.
    ''' </summary>
    Public Function QC_Narration_1(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Narration_1 = ""
        Dim SQ As String
        SQ = "select Narration1 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Narration_1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The Object field is converted late-bound to String on assignment. A null never
                ' reaches this line because of the check above.
                QC_Narration_1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Narration2 is read with the same lookup and the same empty-string defaults as Narration1.
    ''' </summary>
    Public Function QC_Narration_2(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Narration_2 = ""
        Dim SQ As String
        SQ = "select Narration2 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Narration_2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Narration_2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Shortage descriptions use two columns, DesShort1 and DesShort2, matching the numbered
    ''' narration pair.
    ''' </summary>
    Public Function QC_Short_Desc_1(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Short_Desc_1 = ""
        Dim SQ As String
        SQ = "select DesShort1 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Short_Desc_1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Short_Desc_1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' DesShort2 is the second shortage description, returned unformatted.
    ''' </summary>
    Public Function QC_Short_Desc_2(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Short_Desc_2 = ""
        Dim SQ As String
        SQ = "select DesShort2 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Short_Desc_2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Short_Desc_2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Rejection descriptions are DesReject1 and DesReject2, read the same way as the shortage
    ''' pair.
    ''' </summary>
    Public Function QC_Reject_Desc_1(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Reject_Desc_1 = ""
        Dim SQ As String
        SQ = "select DesReject1 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Reject_Desc_1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Reject_Desc_1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' DesReject2 follows the same no-row and null rules, returning an empty string in both cases.
    ''' </summary>
    Public Function QC_Reject_Desc_2(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_Reject_Desc_2 = ""
        Dim SQ As String
        SQ = "select DesReject2 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_Reject_Desc_2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Reject_Desc_2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Rework descriptions are DesRework1 and DesRework2, the last text pair in the table read
    ''' here.
    ''' </summary>
    Public Function QC_ReWork_Desc_1(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_ReWork_Desc_1 = ""
        Dim SQ As String
        SQ = "select DesRework1 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_ReWork_Desc_1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_ReWork_Desc_1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' DesRework2 is read like every other getter. Calling it closes whatever recordset an earlier
    ''' getter left open, so a caller that needs several fields must read each returned string
    ''' before making the next call.
    ''' </summary>
    Public Function QC_ReWork_Desc_2(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        QC_ReWork_Desc_2 = ""
        Dim SQ As String
        SQ = "select DesRework2 from VchQCItems where Vchcode=" & TMPVCHCODE & " and SrNo=" & TMPSrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQ, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        QC_ReWork_Desc_2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_ReWork_Desc_2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

End Class
