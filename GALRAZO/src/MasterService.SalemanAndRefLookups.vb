' Provides read-only lookups against the financial-year connection KP_DBFY_Conn, covering voucher
' salesman columns, the latest transaction date and GST reference amounts. Each method sets its
' return variable to a default before querying, opens a client-side recordset, runs a single
' query, overwrites the default from the first row when one exists, and closes the recordset. The
' methods share only the connection, so they can be called independently and in any order.
Partial Public Class MasterService
    ''' <summary>
    ''' Returns True once at least one tran2 row has V85 above zero. A COUNT query yields one row
    ''' even on an empty table, so the value test decides the result.
    ''' </summary>
    Public Function GetSaleman2ExistInVch() As Boolean
        GetSaleman2ExistInVch = False
        Dim rsTaxDB As ADODB.Recordset = New ADODB.Recordset
        rsTaxDB.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim sqlTax As String
        sqlTax = "Select Count(V85)  from tran2 where  V85 > 0"
        If rsTaxDB.State = ADODB.ObjectStateEnum.adStateOpen Then rsTaxDB.Close()
        rsTaxDB.Open(sqlTax, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsTaxDB.RecordCount > 0 Then
            If rsTaxDB.Fields(0).Value > 0 Then
                GetSaleman2ExistInVch = True
            End If
        End If
        rsTaxDB.Close()
    End Function
    ''' <summary>
    ''' Same check as GetSaleman2ExistInVch, but on column V86.
    ''' </summary>
    Public Function GetSaleman3ExistInVch() As Boolean
        GetSaleman3ExistInVch = False
        Dim rsTaxDB As ADODB.Recordset = New ADODB.Recordset
        rsTaxDB.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim sqlTax As String
        sqlTax = "Select Count(V86)  from tran2 where  V86 > 0"
        If rsTaxDB.State = ADODB.ObjectStateEnum.adStateOpen Then rsTaxDB.Close()
        rsTaxDB.Open(sqlTax, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsTaxDB.RecordCount > 0 Then
            If rsTaxDB.Fields(0).Value > 0 Then
                GetSaleman3ExistInVch = True
            End If
        End If
        rsTaxDB.Close()
    End Function
    ''' <summary>
    ''' Returns the later of BooksFromDate and the newest tran1 date, formatted as dd-MM-yyyy. With
    ''' books from 01-04-2023 and a latest date of 15-06-2023 the result is "15-06-2023". With a
    ''' latest date of 10-03-2023 it is "01-04-2023".
    ''' </summary>
    Public Function GetLastTransReportDate(ByVal BooksFromDate As Date) As String
        ' Kept as the result when tran1 is empty.
        GetLastTransReportDate = Format(BooksFromDate, "dd-MM-yyyy")
        Dim rsTaxDB As ADODB.Recordset = New ADODB.Recordset
        rsTaxDB.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim sqlTax As String
        sqlTax = "Select top 1 dated  from tran1  order by dated desc"
        If rsTaxDB.State = ADODB.ObjectStateEnum.adStateOpen Then rsTaxDB.Close()
        rsTaxDB.Open(sqlTax, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsTaxDB.RecordCount > 0 Then
            If IsDBNull(rsTaxDB.Fields(0).Value) = False Then
                If rsTaxDB.Fields(0).Value < BooksFromDate Then
                    GetLastTransReportDate = Format(BooksFromDate, "dd-MM-yyyy")
                Else
                    GetLastTransReportDate = Format(rsTaxDB.Fields(0).Value, "dd-MM-yyyy")
                End If
            Else
                GetLastTransReportDate = Format(BooksFromDate, "dd-MM-yyyy")
            End If
        End If
        rsTaxDB.Close()
    End Function
    ''' <summary>
    ''' Sums ActualAmt for the party and reference across every voucher except vchcode. The default
    ''' of 0 excludes only rows whose vchcode is 0.
    ''' </summary>
    Public Function GetGSTRefCode_Amount(ByVal Master_Code As Long, ByVal RefNo As String, Optional ByVal vchcode As Long = 0) As Double
        GetGSTRefCode_Amount = 0
        Dim rsTaxDB As ADODB.Recordset = New ADODB.Recordset
        rsTaxDB.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim sqlTax As String
        ' LTrim applies only to the stored RefNo, so a parameter with leading spaces will not
        ' match. Doubling quotes keeps an apostrophe inside the reference literal.
        sqlTax = "SELECT sum(ActualAmt) as refAmount FROM GSTSummary " & _
                        "where vchcode <> " & vchcode & " and  PartyCode = " & Master_Code & " and LTrim(RefNo)='" & Replace(RefNo, "'", "''") & "' "
        If rsTaxDB.State = ADODB.ObjectStateEnum.adStateOpen Then rsTaxDB.Close()
        rsTaxDB.Open(sqlTax, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsTaxDB.RecordCount > 0 Then
            ' SUM over no matching rows returns NULL, which leaves the result at 0.
            If IsDBNull(rsTaxDB.Fields("refAmount").Value) = False Then
                GetGSTRefCode_Amount = CDbl(rsTaxDB.Fields("refAmount").Value)
            End If
        End If
        rsTaxDB.Close()
    End Function
    ''' <summary>
    ''' Returns the RefCode of the party's 'New Ref.' opening entry for this reference, or 0 when
    ''' there is none. When several rows match, the first row returned wins.
    ''' </summary>
    Public Function GetAdjustment_RefCode(ByVal Master_Code As Long, ByVal RefNo As String) As Long
        GetAdjustment_RefCode = 0
        Dim rsTaxDB As ADODB.Recordset = New ADODB.Recordset
        rsTaxDB.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim sqlTax As String
        sqlTax = "SELECT RefCode FROM MasterOpening where Method = 'New Ref.' and " & _
            " MasterCode = " & Master_Code & " and LTrim(RefNo)='" & Replace(RefNo, "'", "''") & "' "
        If rsTaxDB.State = ADODB.ObjectStateEnum.adStateOpen Then rsTaxDB.Close()
        rsTaxDB.Open(sqlTax, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsTaxDB.RecordCount > 0 Then
            GetAdjustment_RefCode = CLng(rsTaxDB.Fields("RefCode").Value)
        End If
        rsTaxDB.Close()
    End Function
End Class
