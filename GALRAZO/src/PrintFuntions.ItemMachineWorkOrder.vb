' Looks up per-line details of a voucher for printing. Each function is keyed by a voucher code
' and a line serial number, limited to TranType 1 rows of tran2. Every function builds a SQL
' string, closes the shared GlobalConntion.KP_DBFY_Rs if it is open, reopens it on
' GlobalConntion.KP_DBFY_Conn, and reads the first row. The recordset stays open after each call,
' so any caller still reading it loses its rows when one of these functions runs. Each function
' returns an empty string when no row comes back or the field read is null.
Imports System.Drawing.Printing
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the master1 name whose code matches the v26 value of the selected tran2 line. Only
    ''' the first returned row is read, so any extra matches are ignored.
    ''' </summary>
    Public Function Voucher_Item_Machine(TMPVCHCODE As Int64, TMPSRNO As Int64) As String
        Dim KP_DBFY_ClsTmpMSG As String, KP_DBFY_SSql As String, KP_DBFY_REVFIL As String
        Voucher_Item_Machine = ""
        KP_DBFY_SSql = "select name from master1 where code in (select v26 from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo=" & TMPSRNO & ")  "
        ' State 1 means the recordset is open. ADO raises an error when Open is called on an open
        ' recordset, so it is closed first.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(KP_DBFY_SSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        KP_DBFY_REVFIL = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' The field value is converted implicitly to String on assignment.
                Voucher_Item_Machine = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    Public Function Voucher_Item_Wastage(TMPVCHCODE As Int64, TMPSRNO As Int64) As String
        Dim KP_DBFY_ClsTmpMSG As String, KP_DBFY_SSql As String, KP_DBFY_REVFIL As String
        Voucher_Item_Wastage = ""
        ' Returns the raw v15 value of the line as text, with no mapping.
        KP_DBFY_SSql = "select v15 from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo = " & TMPSRNO & "  "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(KP_DBFY_SSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        KP_DBFY_REVFIL = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Item_Wastage = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    Public Function Voucher_Item_WorkingArea(TMPVCHCODE As Int64, TMPSRNO As Int64) As String
        Dim KP_DBFY_ClsTmpMSG As String, KP_DBFY_SSql As String, KP_DBFY_REVFIL As String
        Voucher_Item_WorkingArea = ""
        ' Uses the same row selection as the wastage lookup but reads column v13.
        KP_DBFY_SSql = "select v13 from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo = " & TMPSRNO & "  "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(KP_DBFY_SSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        KP_DBFY_REVFIL = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' Maps the numeric v13 code to a label: 1, 2 and 3 give fixed labels, and any
                ' other value, such as 4, leaves the result empty.
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value = 1 Then
                    Voucher_Item_WorkingArea = "In-house"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(0).Value = 2 Then
                    Voucher_Item_WorkingArea = "OS.Job Work"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(0).Value = 3 Then
                    Voucher_Item_WorkingArea = "Open Area"
                End If
            End If
        End If
    End Function
    Public Function Voucher_Item_ModeType(TMPVCHCODE As Int64, TMPSRNO As Int64) As String
        Dim KP_DBFY_ClsTmpMSG As String, KP_DBFY_SSql As String, KP_DBFY_REVFIL As String
        Voucher_Item_ModeType = ""
        KP_DBFY_SSql = "select v14 from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo = " & TMPSRNO & "  "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(KP_DBFY_SSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        KP_DBFY_REVFIL = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' Maps v14 the same way with four codes, so a value of 0 or 5 returns an empty
                ' string.
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value = 1 Then
                    Voucher_Item_ModeType = "Output Goods"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(0).Value = 2 Then
                    Voucher_Item_ModeType = "Input Goods"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(0).Value = 3 Then
                    Voucher_Item_ModeType = "Issued"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(0).Value = 4 Then
                    Voucher_Item_ModeType = "Received"
                End If
            End If
        End If
    End Function
    Public Function WorkOrder_Total_Qty(TMPVCHCODE As Int64, TMPSRNO As Int64) As String
        Dim KP_DBFY_ClsTmpMSG As String, KP_DBFY_SSql As String, KP_DBFY_REVFIL As String
        WorkOrder_Total_Qty = ""
        ' The correlated subquery sums V1 over every TranType 1 line of the same voucher that
        ' shares V12, V13 and V14 with the selected line, including that line itself. For example,
        ' two such lines with V1 of 10 and 5 give an Amt of 15 for either line.
        KP_DBFY_SSql = "Select V1, (Select   SUM(T2.V1) From Tran2 as T2 where T2.TranType=1 and  T2.Vchcode=Tran2.VchCode  and   T2.V12=Tran2.V12   and   T2.V13=Tran2.V13   and   T2.V14=Tran2.V14  )  as Amt  From Tran2   Where VchCode=" & TMPVCHCODE & "  and TranType=1 and SrNo=" & TMPSRNO
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(KP_DBFY_SSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        KP_DBFY_REVFIL = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' A null Amt, which occurs when no grouped rows are summed, leaves the result empty.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("Amt").Value) Then
                WorkOrder_Total_Qty = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("Amt").Value, 2)
                ' A negative sum is negated and the first formatted value is overwritten. An Amt
                ' of -15 is therefore passed as 15 with 2 as the second argument, and the caller
                ' only ever receives the magnitude.
                If GlobalConntion.KP_DBFY_Rs.Fields("Amt").Value < 0 Then
                    WorkOrder_Total_Qty = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("Amt").Value * -1, 2)
                End If
            End If
        End If
    End Function
End Class
