' Turns `tran2` values into display strings for printing, either one field from a single row
' (picked by voucher code and serial number) or a total over all of a voucher's rows. Every method
' builds a query from its numeric arguments and runs it on the shared recordset `KP_DBFY_Rs` over
' `KP_DBFY_Conn`, then reads only the first column of the first returned record. Quantity columns
' go through `KPMainQtyFormat`, `KPAltQtyFormat` or `KPSubQtyFormat`, and weight and amount go
' through `KPCurrencyFormat`. Unit columns hold codes that are turned into names via `MASTER1`.
' Each call replaces whatever the shared recordset held before, so callers can't read it between
' calls.
Imports System.Data.SqlClient
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the text in column `t24` of the `tran2` row matching the voucher code and serial
    ''' number, limited to `trantype=1`. If no row matches or the column is NULL, the result is an
    ''' empty string.
    ''' </summary>
    Public Function PC_PackingNo(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select t24 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1"
        ' ADO raises an error when `Open` is called on a recordset that is already open (State 1).
        ' Closing it first lets every method in this class reuse the same shared object in any
        ' order.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_PackingNo = ""
        ' `KP_Temp` starts as an empty string, so zero records or a NULL value both come back as
        ' "" rather than failing on the `DBNull` conversion.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KP_DBFY_Rs.Fields(0).Value
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Same single-row lookup as `PC_PackingNo`, but it reads text column `t25`.
    ''' </summary>
    Public Function PC_Marka(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select t25 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Marka = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KP_DBFY_Rs.Fields(0).Value
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Reads numeric column `v33` for one row and returns it formatted by `KPMainQtyFormat`. The
    ''' formatter is skipped when the value is NULL, so it never receives `DBNull`.
    ''' </summary>
    Public Function PC_PackMainQty(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select v33 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_PackMainQty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return KP_Temp
    End Function

    ''' <summary>
    ''' Column `v34` holds a code rather than text. The subquery selects that code for the one row,
    ''' and the outer query returns the matching `MASTER1.NAME`.
    ''' </summary>
    Public Function PC_PackMainUnit(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "SELECT NAME FROM MASTER1 WHERE CODE IN (select v34 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_PackMainUnit = ""
        ' If more than one `MASTER1` row shares the code, only the first returned name is used. If
        ' none matches, the result is "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KP_DBFY_Rs.Fields(0).Value
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Reads `v35` for one row and formats it with `KPAltQtyFormat`. It pairs with
    ''' `PC_PackAltUnit`, which names the unit stored in the neighbouring column `v36`.
    ''' </summary>
    Public Function PC_PackAltQty(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select v35 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_PackAltQty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return KP_Temp
    End Function

    ''' <summary>
    ''' Resolves the code in `v36` of the selected row to its `MASTER1.NAME`, the same way as
    ''' `PC_PackMainUnit`.
    ''' </summary>
    Public Function PC_PackAltUnit(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "SELECT NAME FROM MASTER1 WHERE CODE IN (select v36 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_PackAltUnit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KP_DBFY_Rs.Fields(0).Value
        End If
        Return KP_Temp
    End Function

    ''' <summary>
    ''' Reads `v37` for one row through `KPSubQtyFormat`. Its unit name comes from `v38` via
    ''' `PC_PackSubUnit`.
    ''' </summary>
    Public Function PC_PackSubQty(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select v37 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_PackSubQty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return KP_Temp
    End Function

    ''' <summary>
    ''' Resolves the code in `v38` to its `MASTER1.NAME`. An unmatched code or a missing row yields
    ''' "".
    ''' </summary>
    Public Function PC_PackSubUnit(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "SELECT NAME FROM MASTER1 WHERE CODE IN (select v38 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_PackSubUnit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KP_DBFY_Rs.Fields(0).Value
        End If
        Return KP_Temp
    End Function

    ''' <summary>
    ''' Reads `v39` for one row and passes it to `KPCurrencyFormat` with a second argument of 2, the
    ''' same call `PC_Amount` makes for `v40`.
    ''' </summary>
    Public Function PC_GrossWeight(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select v39 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_GrossWeight = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Reads `v40` for one row and formats it exactly like `PC_GrossWeight`.
    ''' </summary>
    Public Function PC_Amount(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select v40 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Returns the raw text of `t32` for one row, with no formatting applied.
    ''' </summary>
    Public Function PC_Remark(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select t32 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Remark = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KP_DBFY_Rs.Fields(0).Value
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Totals start here. They aggregate over every `trantype=1` row of the voucher, and the query
    ''' filters on the voucher code alone.
    ''' </summary>
    Public Function PC_Total_MainQty(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        ' SQL `SUM` over rows that are all NULL, or over no rows at all, still returns one record
        ' whose value is NULL. That record passes the `RecordCount` check, is caught by
        ' `IsDBNull`, and comes back as "".
        Qry = "select sum(v1) from tran2 where vchcode=" & TMPVCHCODE & "  and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Total_MainQty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The summed `v1` uses the same main-quantity formatter that `PC_PackMainQty` applies
            ' to a single `v33` value.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Finds the distinct `v4` unit codes across the voucher's rows and looks up their names. A
    ''' total can carry one unit name only when every row uses the same unit.
    ''' </summary>
    Public Function PC_Total_MainUnit(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        ' `GROUP BY` collapses repeated codes. For example, three rows with `v4` = 5, 5, 5 give
        ' one code and one name, while rows with 5 and 7 give two names.
        Qry = "SELECT NAME FROM MASTER1 WHERE CODE IN (select v4 from tran2 where vchcode=" & TMPVCHCODE & " and trantype=1 group by v4)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Total_MainUnit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' With more than one name, the units disagree and can't be shown under a single label,
            ' so the generic word "Unit" is returned instead. In the 5 and 7 example, the result
            ' is "Unit".
            If KP_DBFY_Rs.RecordCount > 1 Then
                KP_Temp = "Unit"
            Else
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Sums `v5` across the voucher and formats it with `KPAltQtyFormat`. An empty or all-NULL sum
    ''' gives "".
    ''' </summary>
    Public Function PC_Total_AltQty(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select sum(v5) from tran2 where vchcode=" & TMPVCHCODE & "  and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Total_AltQty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Same distinct-unit rule as `PC_Total_MainUnit`, applied to `V7`: one name if all rows agree,
    ''' "Unit" if two or more names come back.
    ''' </summary>
    Public Function PC_Total_AltUnit(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V7 from tran2 where vchcode=" & TMPVCHCODE & " and trantype=1 group by V7)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Total_AltUnit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If KP_DBFY_Rs.RecordCount > 1 Then
                KP_Temp = "Unit"
            Else
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Sums `v8` across the voucher through `KPSubQtyFormat`. Its unit label comes from
    ''' `PC_Total_SubUnit`.
    ''' </summary>
    Public Function PC_Total_SubQty(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select sum(v8) from tran2 where vchcode=" & TMPVCHCODE & "  and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Total_SubQty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Applies the distinct-unit rule to `V10`. A voucher whose rows carry only NULL codes matches
    ''' no `MASTER1` row and gives "".
    ''' </summary>
    Public Function PC_Total_SubUnit(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V10 from tran2 where vchcode=" & TMPVCHCODE & " and trantype=1 group by V10)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Total_SubUnit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If KP_DBFY_Rs.RecordCount > 1 Then
                KP_Temp = "Unit"
            Else
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Sums the same `v33` column that `PC_PackMainQty` reads per row, so it equals the sum of
    ''' those per-row values over the voucher's `trantype=1` rows.
    ''' </summary>
    Public Function PC_Total_PackMainQty(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select sum(v33) from tran2 where vchcode=" & TMPVCHCODE & " and  trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Total_PackMainQty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Applies the distinct-unit rule to `V34`, the code column that `PC_PackMainUnit` resolves for
    ''' a single row.
    ''' </summary>
    Public Function PC_Total_PackMainUnit(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V34 from tran2 where vchcode=" & TMPVCHCODE & " and trantype=1 group by V34)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Total_PackMainUnit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If KP_DBFY_Rs.RecordCount > 1 Then
                KP_Temp = "Unit"
            Else
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Voucher-wide sum of `v35`, the column `PC_PackAltQty` reads per row, formatted the same way.
    ''' </summary>
    Public Function PC_Total_PackAltQty(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select sum(v35) from tran2 where vchcode=" & TMPVCHCODE & "  and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Total_PackAltQty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Applies the distinct-unit rule to `V36`: one shared name, or "Unit" when rows differ.
    ''' </summary>
    Public Function PC_Total_PackAltUnit(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V36 from tran2 where vchcode=" & TMPVCHCODE & " and trantype=1 group by V36)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Total_PackAltUnit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If KP_DBFY_Rs.RecordCount > 1 Then
                KP_Temp = "Unit"
            Else
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return KP_Temp
    End Function
    ''' <summary>
    ''' Voucher-wide sum of `v37`, matching the per-row `PC_PackSubQty`. As with every total here,
    ''' no rows or all-NULL values yield "".
    ''' </summary>
    Public Function PC_Total_PackSubQty(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim KP_Temp As String = ""
        Dim Qry As String
        Qry = "select sum(v37) from tran2 where vchcode=" & TMPVCHCODE & "  and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PC_Total_PackSubQty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then KP_Temp = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return KP_Temp
    End Function
End Class
