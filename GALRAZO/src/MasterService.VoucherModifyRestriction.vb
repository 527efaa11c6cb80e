' Decides whether a voucher may be modified by running a series of lookups over KP_DBFY_Conn and
' returning a refusal message, or an empty string when nothing blocks the change. The checks run
' in a fixed order: adjustments made by other vouchers against this voucher's references,
' finished-goods tracking on its job ids, the voucher it was created from (skipped when QCVch is
' True), and vouchers created from it. All checks reuse the same two recordsets. The first hit
' jumps to a shared exit label that closes both recordsets and returns the message.
Imports DAL

Partial Public Class MasterService

#Region "Ristrict Ref Modify"
    ''' <summary>
    ''' Returns "" when the voucher may be modified; otherwise it returns the message from the first
    ''' check that matched.
    ''' </summary>
    Public Function RistrictRefModify(ByVal VchoCode As Long, Optional QCVch As Boolean = False) As String
        Dim rsTemp As ADODB.Recordset
        Dim rsRef As ADODB.Recordset
        Dim strExc As String = ""
        Dim strsql As String
        Dim vchRefRespect As Boolean = False

        ' Rows with method=1 are references this voucher creates. Rows with method=2 in other
        ' vouchers are adjustments made against those references.
        strsql = "Select refcode from VchItemRef where vchcode=" & VchoCode & " and method=1"

        rsTemp = New ADODB.Recordset
        rsTemp.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        rsRef = New ADODB.Recordset
        rsRef.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        If rsTemp.State = 1 Then rsTemp.Close()
        rsTemp.Open(strsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If rsTemp.RecordCount > 0 Then
            While rsTemp.EOF = False
                If rsRef.State = 1 Then rsRef.Close()
                ' Rows from this same voucher are excluded. The rectype condition drops a row only
                ' when both rectype and adjrectype are 50.
                strsql = "Select refcode,vchno,VchType,Dated from VchItemRef where refcode=" & rsTemp.Fields("refcode").Value & " and method=2 and vchcode <> " & VchoCode & " and (rectype<> 50 or adjrectype <> 50)"
                rsRef.Open(strsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                If rsRef.RecordCount > 0 Then
                    vchRefRespect = True
                    strExc = "References are Adjusted in Vchno: " & Trim(rsRef.Fields("vchno").Value) & "  Dated : " & Format(rsRef.Fields("Dated").Value, "dd-MM-yyyy") & " .Can't Allow to Modify. "
                    ' vchRefRespect was just set, so this always jumps. The remaining references
                    ' are not checked, and the message names only the first adjusting voucher.
                    If vchRefRespect = True Then GoTo fromathere
                End If
                rsTemp.MoveNext()
            End While
        End If

        strsql = "Select jobid ,vchtype from vchjobdetails where vchcode=" & VchoCode & " and method=1"

        If rsTemp.State = 1 Then rsTemp.Close()
        rsTemp.Open(strsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If rsTemp.RecordCount > 0 Then
            While rsTemp.EOF = False
                If rsRef.State = 1 Then rsRef.Close()
                ' For vchtype 39, the tracking row must have rectype 59 and the tran1 row must
                ' belong to another voucher. Other types take the first method=2 tracking row from
                ' any other voucher.
                If rsTemp.Fields("vchtype").Value = 39 Then
                    ' Single quotes in jobid are doubled so the value stays inside the SQL
                    ' literal. Appending "" turns a null jobid into an empty string.
                    strsql = "select * from tran1 where vchcode <> " & VchoCode & " and  vchcode  =(select top 1 vchcode from TrackFinishGoods where jobid='" & Replace(rsTemp.Fields("jobid").Value & "", "'", "''") & "' and method=2 and vchcode <> " & VchoCode & " and rectype = 59)"
                Else
                    strsql = "select * from tran1 where vchcode  =(select top 1 vchcode from TrackFinishGoods where jobid='" & Replace(rsTemp.Fields("jobid").Value & "", "'", "''") & "' and method=2 and vchcode <> " & VchoCode & ")"
                End If

                rsRef.Open(strsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                If rsRef.RecordCount > 0 Then
                    vchRefRespect = True
                    strExc = "References are Adjusted in Vchno: " & Trim(rsRef.Fields("vchno").Value) & "  Dated : " & Format(rsRef.Fields("Dated").Value, "dd-MM-yyyy") & " .Can't Allow to Modify. "
                    If vchRefRespect = True Then GoTo fromathere
                End If
                rsTemp.MoveNext()
            End While
        End If

        ' Looks up the source voucher through ExternalVchCode, ignoring rows that point to
        ' themselves and rows with vchtype 35.
        If QCVch = False Then
            '***************************For QC Under Molass **************************************

            strsql = "Select Vchcode,ExternalVchCode from Tran1 where vchcode=" & VchoCode & " and ExternalVchCode <> " & VchoCode & " and vchtype <> 35 and (rectype<> 50 or adjrectype <> 50)"

            If rsTemp.State = 1 Then rsTemp.Close()
            rsTemp.Open(strsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If rsTemp.RecordCount > 0 Then
                While rsTemp.EOF = False
                    If rsRef.State = 1 Then rsRef.Close()

                    strsql = "select * from tran1 where vchcode  =  " & rsTemp.Fields("ExternalVchCode").Value & ""

                    rsRef.Open(strsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                    If rsRef.RecordCount > 0 Then
                        vchRefRespect = True
                        ' A source voucher of type 42 gets the job card wording; a source of any
                        ' other type is reported as QC.
                        If rsRef.Fields("vchType").Value = 42 Then
                            strExc = "This Vch Created From Open Job Card Vchno: " & Trim(rsRef.Fields("vchno").Value) & "  Dated : " & Format(rsRef.Fields("Dated").Value, "dd-MM-yyyy") & " .Can't Allow to Modify. "
                        Else
                            strExc = "This Vch Created From QC Vchno: " & Trim(rsRef.Fields("vchno").Value) & "  Dated : " & Format(rsRef.Fields("Dated").Value, "dd-MM-yyyy") & " .Can't Allow to Modify. "
                        End If
                        If vchRefRespect = True Then GoTo fromathere
                    End If
                    rsTemp.MoveNext()
                End While
            End If
        End If

        ' This is the reverse check: any other voucher whose ExternalVchCode points to this one
        ' blocks the change. It is skipped when VchoCode is zero or negative.
        If VchoCode > 0 Then
            strsql = "Select Vchcode,ExternalVchCode from Tran1 where ExternalVchCode=" & VchoCode & " and VchCode <> " & VchoCode & "  "

            If rsTemp.State = 1 Then rsTemp.Close()
            rsTemp.Open(strsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If rsTemp.RecordCount > 0 Then
                vchRefRespect = True
                strExc = "QC voucher has been created for this voucher. Not allowed to delete or modify the base voucher."
                If vchRefRespect = True Then GoTo fromathere
            End If

        End If

' Every path, whether blocked or not, ends here, so both recordsets are closed before the result
' is returned.
fromathere:

        If rsTemp.State = 1 Then rsTemp.Close()
        If rsRef.State = 1 Then rsRef.Close()

        RistrictRefModify = strExc

    End Function
#End Region

End Class
