' Each public function returns one printable text field for the invoice voucher identified by
' TMPVCHCODE, using a single SQL query. Every function shares the class-wide ADODB recordset
' KP_DBFY_Rs on KP_DBFY_Conn: it closes the recordset if it is open, opens its own query and reads
' the first field of the first row. If there is no row or the value is null, the function returns
' an empty string; the two credit-day functions return "0" when there is no row. Because the
' recordset is shared, each call throws away the previous result, so a caller must take each value
' before making the next call. None of the functions reads TMPSRNO.
Imports System.Data.SqlClient
Imports ADODB
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Both arguments are ignored. The value is column T5 of the single CONFIG row with
    ''' MASTERCODE=1 and MASTERTYPE=1, so every voucher prints the same text.
    ''' </summary>
    Public Function Company_DL_Number_2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Stays empty when CONFIG has no matching row or T5 is null.
        Company_DL_Number_2 = ""
        Dim S As String
        'For dynamic D.L number extra field in config
        S = "SELECT T5 FROM CONFIG WHERE MASTERCODE=1 AND MASTERTYPE=1"

        ' State 1 is adStateOpen. Calling Open on a recordset that is already open raises an ADO
        ' error, so the previous query's recordset must be closed first; the same guard appears
        ' before every Open below.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Company_DL_Number_2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function

    ''' <summary>
    ''' The result depends on two globals, GlobalConstant.PageNo and PrintFormatCode, not on the
    ''' arguments. The same print format can therefore hold a different copy caption for each
    ''' printed page.
    ''' </summary>
    Public Function Invoice_Copy_Type(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Dim tempPageNo As String

        'The below logic is designed to fetch copy type if config has page no. wise copy type
        tempPageNo = "T1"
        If GlobalConstant.PageNo = 1 Then
            tempPageNo = "T1"

        ElseIf GlobalConstant.PageNo = 2 Then
            tempPageNo = "T2"

        ElseIf GlobalConstant.PageNo = 3 Then
            tempPageNo = "T3"

        ElseIf GlobalConstant.PageNo = 4 Then
            tempPageNo = "T4"

        ElseIf GlobalConstant.PageNo >= 5 Then
            tempPageNo = "T5"

        End If
        ' The column name spliced into the SQL always comes from the fixed T1..T5 set chosen
        ' above, and CODE selects the current print format's MASTER1 row.
        S = "SELECT " & tempPageNo & " FROM MASTER1 WHERE CODE = " & PrintFormatCode & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Invoice_Copy_Type = KP_DBFY_Rs.Fields(0).Value
            Else
                Invoice_Copy_Type = ""
            End If
        Else
            Invoice_Copy_Type = ""
        End If

    End Function

    ''' <summary>
    ''' Follows TRAN1.v3 of the voucher to a MASTER1 row and returns its T1. If the subquery matches
    ''' several codes, only the first row the recordset returns is used.
    ''' </summary>
    Public Function Invoice_Heading(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Invoice_Heading = ""
        Dim S As String

        ' The IN subquery runs over every TRAN1 row carrying this VCHCODE, not just one line.
        S = "SELECT T1 FROM MASTER1 WHERE CODE IN (SELECT v3 FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Invoice_Heading = KP_DBFY_Rs.Fields(0).Value
            End If
        End If


    End Function

    ''' <summary>
    ''' Follows TRAN1.v1 of the voucher to a MASTER1 row and decides the heading only from how long
    ''' its t10 value is. A null t10 or a missing row leaves the result empty.
    ''' </summary>
    Public Function GST_Invoice_Type(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        'Added 12/05/2016 for GST INVOICE or INVOICE
        GST_Invoice_Type = ""
        Dim S As String

        ' The name column is selected but only field 0 (t10) is examined.
        S = "select t10,name from master1 where code in (select v1 from tran1 where vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The length test is strictly greater than 10. A 15-character t10 gives "GST
                ' INVOICE", while one of exactly 10 characters gives "INVOICE".
                If Len(KP_DBFY_Rs.Fields(0).Value) > 10 Then
                    GST_Invoice_Type = "GST INVOICE"
                Else
                    GST_Invoice_Type = "INVOICE"
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Takes the MASTEROPENING row for this voucher with the earliest due date and returns the day
    ''' difference between its dates as text. If no row exists, the result is "0".
    ''' </summary>
    Public Function Credit_Days_Invoice(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        'Added 08/10/18 for Bill dated and due date difference in days
        Dim S As String
        Dim daysc As String
        ' The inner ORDER BY plus TOP 1 keeps only the earliest due date when the voucher has
        ' several instalment rows.
        S = "select top 1 * from ( select dated,duedate from masteropening where vchcode =  " & TMPVCHCODE & " order by duedate asc) as v "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' DateDiff returns date2 minus date1, here dated minus duedate. A due date 30 days
            ' after the bill date therefore yields -30, and equal dates yield 0.
            daysc = DateDiff(DateInterval.Day, KP_DBFY_Rs.Fields(1).Value, KP_DBFY_Rs.Fields(0).Value)
            Credit_Days_Invoice = daysc
        Else
            Credit_Days_Invoice = "0"
        End If
    End Function

    ''' <summary>
    ''' Works like Credit_Days_Invoice, but reads the party-level MASTEROPENING rows instead of the
    ''' voucher's own rows. The party is the master code in TRAN1.v1, and the rows are those stored
    ''' with vchcode 0.
    ''' </summary>
    Public Function Credit_Days_Master(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        'Added 17/10/18 for bill wise credit days print as Credit days from master
        Dim S As String
        Dim daysc As String
        ' vchcode=0 limits the search to rows that are not tied to any voucher. TOP 1 with
        ' ascending duedate again picks the earliest due date.
        S = "select top 1 * from ( select dated,duedate from masteropening where vchcode=0 and mastercode in (select v1 from tran1 where vchcode=" & TMPVCHCODE & ") order by duedate asc) as v"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' This is also dated minus duedate, so the sign follows the same rule as in
            ' Credit_Days_Invoice.
            daysc = DateDiff(DateInterval.Day, KP_DBFY_Rs.Fields(1).Value, KP_DBFY_Rs.Fields(0).Value)
            Credit_Days_Master = daysc
        Else
            Credit_Days_Master = "0"
        End If
    End Function

    ''' <summary>
    ''' Reads the voucher date from the first TRAN1 row for the voucher.
    ''' </summary>
    Public Function Voucher_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Voucher_Date = ""
        S = "SELECT dated from tran1 where VCHCODE = " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Day and month are padded to two digits and joined by dashes before a four-digit
                ' year.
                Voucher_Date = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads VCHNO from the first TRAN1 row for the voucher.
    ''' </summary>
    Public Function Voucher_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Voucher_Number = ""
        S = "SELECT VCHNO from tran1 where VCHCODE = " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Only the voucher number is trimmed of leading and trailing spaces; the other
                ' fields in this class are returned as stored.
                Voucher_Number = Trim(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Transport and the functions below each read one column of the voucher's VCHTRANSPORT row. If
    ''' several rows share the VCHCODE, only the first is used.
    ''' </summary>
    Public Function Transport(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Transport = ""
        S = "SELECT Transport FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Transport = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the TransportID column of the voucher's VCHTRANSPORT row as text, or empty when it
    ''' is null or missing.
    ''' </summary>
    Public Function TransportID(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        TransportID = ""
        S = "SELECT TransportID FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TransportID = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    Public Function GR_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        GR_No = ""
        S = "SELECT GRNo FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                GR_No = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Uses the same date layout as Voucher_Date, but reads the DATED column of VCHTRANSPORT.
    ''' </summary>
    Public Function GR_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        GR_Date = ""
        S = "SELECT DATED FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                GR_Date = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
    End Function

    ''' <summary>
    ''' Joins GRNo and the transport date into one caption, with " And " between the number and a
    ''' dd-MM-yyyy date.
    ''' </summary>
    Public Function GR_No_And_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S, STR As String
        GR_No_And_Date = ""
        S = "SELECT GRNo , Dated FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)
        STR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' With Or, the caption is built when at least one of the two columns is non-null. It
            ' stays empty only when both are null or there is no row.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Or IsDBNull(KP_DBFY_Rs.Fields(1).Value) = False Then
                GR_No_And_Date = KP_DBFY_Rs.Fields(0).Value & " And " & Format(KP_DBFY_Rs.Fields(1).Value, "dd-MM-yyyy")
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the Station column of the voucher's transport row.
    ''' </summary>
    Public Function Station_of_Transport(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Station_of_Transport = ""
        S = "SELECT Station FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Station_of_Transport = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Vechile is the column name as stored in VCHTRANSPORT.
    ''' </summary>
    Public Function Vehicle_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S, STR As String
        Vehicle_Number = ""
        S = "SELECT Vechile FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)
        STR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Vehicle_Number = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns PinNo as stored, converted to text by the assignment.
    ''' </summary>
    Public Function Pin_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Pin_No = ""
        S = "SELECT PinNo FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Pin_No = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns DisInKm converted to text as stored, with no unit or rounding added.
    ''' </summary>
    Public Function Distance_In_Km(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Distance_In_Km = ""
        S = "SELECT DisInKm FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Distance_In_Km = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Turns the stored numeric ModeTransport code into a word.
    ''' </summary>
    Public Function Mode_Of_Transport(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Mode_Of_Transport = ""
        S = "SELECT ModeTransport FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Val reads the leading number of the value, so "2" or a stored 2 gives "Rail".
                ' Any code other than 1 to 4, including 0, leaves the result empty.
                If Val(KP_DBFY_Rs.Fields(0).Value) = 1 Then Mode_Of_Transport = "Road"
                If Val(KP_DBFY_Rs.Fields(0).Value) = 2 Then Mode_Of_Transport = "Rail"
                If Val(KP_DBFY_Rs.Fields(0).Value) = 3 Then Mode_Of_Transport = "Air"
                If Val(KP_DBFY_Rs.Fields(0).Value) = 4 Then Mode_Of_Transport = "Ship"
            End If
        End If
    End Function

    Public Function Dispatch_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Dispatch_Name = ""
        S = "SELECT T1 FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Dispatch_Name = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
    End Function

    ''' <summary>
    ''' Reads T2 as the first dispatch address line.
    ''' </summary>
    Public Function Dispatch_Add1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Dispatch_Add1 = ""
        S = "SELECT T2 FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Dispatch_Add1 = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
    End Function

    ''' <summary>
    ''' Reads T3 as the second dispatch address line.
    ''' </summary>
    Public Function Dispatch_Add2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Dispatch_Add2 = ""
        S = "SELECT T3 FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Dispatch_Add2 = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
    End Function

    ''' <summary>
    ''' Reads T4 as the third dispatch address line.
    ''' </summary>
    Public Function Dispatch_Add3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Dispatch_Add3 = ""
        S = "SELECT T4 FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Dispatch_Add3 = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
    End Function

    ''' <summary>
    ''' Reads T5 as the fourth and last dispatch address line, empty when null.
    ''' </summary>
    Public Function Dispatch_Add4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim S As String
        Dispatch_Add4 = ""
        S = "SELECT T5 FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(S, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, -1)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Dispatch_Add4 = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
    End Function

End Class
