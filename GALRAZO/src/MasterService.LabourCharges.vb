' Looks up the labour rate for an item, worker and process as of a given date. A configuration
' value chooses one of six matching schemes. The parent groups of the item and the worker are read
' from Master1. The function then fetches the newest LabourChargesStracture row dated on or before
' the date and returns its Price.
Imports System.Math
Partial Public Class MasterService

    ''' <summary>
    ''' The result stays at its default of 0 when no rate row matches, because Labourcharges is
    ''' assigned only inside the read loop.
    ''' </summary>
    Function Labourcharges(ByVal ItemCode As Long, ByVal WorkerCode As Long, ProcessCode As Long, ByVal Dated As Date) As Double
        Dim rsTable As New ADODB.Recordset
        rsTable.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' HaveToCheck starts at 0, so a missing configuration row selects the exact
        ' item-and-worker match (Type 1).
        Dim HaveToCheck As Integer = 0
        Dim ParentgOfItem As Long = 0
        Dim ParentgOfWorker As Long = 0

        Dim rsItem As New ADODB.Recordset
        rsItem.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' Field v6 of this configuration row selects the matching scheme, from 0 through 5.
        Dim ChkQry As String = "SELECT v6  FROM Configuration2 where masterCode = 6 and MasterType = 5"
        If rsTable.State = 1 Then rsTable.Close()
        rsTable.Open(ChkQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsTable.RecordCount > 0 Then
            HaveToCheck = rsTable.Fields("v6").Value
        End If
        ' The item's parent group is used by schemes 1 and 3, and it stays 0 if the item code has
        ' no Master1 row.
        ChkQry = "SELECT parentgrp  FROM Master1 where code = " & ItemCode & ""
        If rsTable.State = 1 Then rsTable.Close()
        rsTable.Open(ChkQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsTable.RecordCount > 0 Then
            ParentgOfItem = rsTable.Fields("parentgrp").Value
        End If

        ' The worker's parent group is used only by scheme 5.
        ChkQry = "SELECT parentgrp  FROM Master1 where code = " & WorkerCode & ""
        If rsTable.State = 1 Then rsTable.Close()
        rsTable.Open(ChkQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsTable.RecordCount > 0 Then
            ParentgOfWorker = rsTable.Fields("parentgrp").Value
        End If
        ChkQry = ""
        ' Each scheme searches rows of Type equal to the scheme plus one. For example, a setting
        ' of 3 searches Type 4 rows keyed by the item's parent group and the process, ignoring the
        ' worker.
        If HaveToCheck = 0 Then
            ' Rows dated after the given date are excluded and the newest remaining row wins, so a
            ' rate change applies from its own Dated value onward.
            ChkQry = "SELECT top 1 *  FROM LabourChargesStracture where Dated <= " & KP_DateQry(Dated, 0) & " and WorkerCode=" & WorkerCode & " and ItemCode=" & ItemCode & " and ProcessCode=" & ProcessCode & "  and Type =1 order by Dated desc"
        ElseIf HaveToCheck = 1 Then
            ChkQry = "SELECT top 1 *  FROM LabourChargesStracture where Dated <= " & KP_DateQry(Dated, 0) & " and WorkerCode=" & WorkerCode & " and ItemCode=" & ParentgOfItem & " and ProcessCode=" & ProcessCode & "  and Type =2 order by Dated desc"
        ElseIf HaveToCheck = 2 Then
            ChkQry = "SELECT top 1 *  FROM LabourChargesStracture where Dated <= " & KP_DateQry(Dated, 0) & " and ItemCode=" & ItemCode & " and ProcessCode=" & ProcessCode & "  and Type =3 order by Dated desc"
        ElseIf HaveToCheck = 3 Then
            ChkQry = "SELECT top 1 *  FROM LabourChargesStracture where Dated <= " & KP_DateQry(Dated, 0) & " and ItemCode=" & ParentgOfItem & " and ProcessCode=" & ProcessCode & "  and Type =4 order by Dated desc"
        ElseIf HaveToCheck = 4 Then
            ChkQry = "SELECT top 1 *  FROM LabourChargesStracture where Dated <= " & KP_DateQry(Dated, 0) & " and WorkerCode=" & WorkerCode & " and ProcessCode=" & ProcessCode & "  and Type =5 order by Dated desc"
        ElseIf HaveToCheck = 5 Then
            ChkQry = "SELECT top 1 *  FROM LabourChargesStracture where Dated <= " & KP_DateQry(Dated, 0) & " and WorkerCode=" & ParentgOfWorker & " and ProcessCode=" & ProcessCode & "  and Type =6 order by Dated desc"
        End If

        If rsTable.State = 1 Then rsTable.Close()
        ' The rate table is read through KP_DB_Conn, while the three lookups above use
        ' KP_DBFY_Conn.
        rsTable.Open(ChkQry, KP_DB_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsTable.RecordCount > 0 Then
            ' TOP 1 returns at most one row, so Price is assigned at most once.
            Do While Not rsTable.EOF
                Labourcharges = rsTable.Fields("Price").Value
                rsTable.MoveNext()
            Loop
        End If
        If rsTable.State = 1 Then rsTable.Close()

    End Function


End Class
