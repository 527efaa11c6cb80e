' Looks up single values for a printed voucher line and returns them as display strings. One group
' reads a column from the masterbundle row matched by voucher code, item serial, grid serial and
' serial number. The other group reads the tran2 row with trantype 1 for a voucher code and
' serial, either taking a column directly or using one of its code columns to fetch a field from
' MASTER1. Every function closes the shared KP_DBFY_Rs recordset, reopens it on KP_DBFY_Conn with
' a concatenated query and reads the first field of the current row, so each call discards what
' that recordset held before. A missing row and a null column both give an empty string.
Imports ADODB

Partial Public Class PrintFuntions


    ''' <summary>
    ''' Returns GrdTag_GrdPrice of the matching masterbundle row, formatted by KPCurrencyFormat with
    ''' 2 as its second argument. GridSN and SrNo default to 1, so a caller with one grid row can
    ''' pass only the voucher code and item serial.
    ''' </summary>
    Public Function Bundle_Price(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional ByVal GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Dim Grid_Price As String = ""
        Dim tStr As String = ""
        Dim sSql As String
        ' The Long keys are concatenated straight into the SQL text, so they appear as plain
        ' integers and need no quoting; all four must match for a row to be found.
        sSql = "select GrdTag_GrdPrice from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        ' State 1 is the ADO open state; opening a recordset that is already open raises an error,
        ' so it is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        ' A zero count keeps the empty default; only the first field of the current row is read,
        ' so rows beyond the first that share these keys are ignored.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Grid_Price = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' A negative value is reformatted from its absolute value, replacing the first
                ' result: a stored -125.5 reaches KPCurrencyFormat as 125.5, so the returned text
                ' has no sign and cannot be told apart from a positive price.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Grid_Price = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        ' KP_DBFY_Rs stays open on this query after returning; the next function called here
        ' closes it before running its own query.
        Return Grid_Price
    End Function
    ''' <summary>
    ''' Same lookup and sign handling as Bundle_Price, reading GrdTag_GrdAmount; a stored -40 and a
    ''' stored 40 return the same text.
    ''' </summary>
    Public Function Bundle_Amount(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional ByVal GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Dim Grid_Amount As String = ""
        Dim tStr As String = ""
        Dim sSql As String
        sSql = "select GrdTag_GrdAmount from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Grid_Amount = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Grid_Amount = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Return Grid_Amount
    End Function
    ''' <summary>
    ''' Reads listpricemu from the same masterbundle row and formats it with two decimals, returning
    ''' the magnitude of a negative value.
    ''' </summary>
    Public Function Bundle_ListPrice_Main(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional ByVal GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Dim List_PriceMain As String = ""
        Dim tStr As String = ""
        Dim sSql As String
        sSql = "select listpricemu from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                List_PriceMain = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    List_PriceMain = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Return List_PriceMain
    End Function
    ''' <summary>
    ''' Reads listpriceau from the masterbundle row with the same keys and defaults, formatted like
    ''' the other prices and without a sign for negative values.
    ''' </summary>
    Public Function Bundle_ListPrice_Alt(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional ByVal GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Dim List_PriceAlt As String = ""
        Dim tStr As String = ""
        Dim sSql As String
        sSql = "select listpriceau from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                List_PriceAlt = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    List_PriceAlt = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Return List_PriceAlt
    End Function
    ''' <summary>
    ''' Reads listpricesu from the masterbundle row with the same keys and defaults, formatted like
    ''' the other prices and without a sign for negative values.
    ''' </summary>
    Public Function Bundle_ListPrice_Sub(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional ByVal GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Dim List_PriceSub As String = ""
        Dim tStr As String = ""
        Dim sSql As String
        sSql = "select listpricesu from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                List_PriceSub = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    List_PriceSub = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Return List_PriceSub
    End Function
    ''' <summary>
    ''' Reads the discount column and passes it through KPCurrencyFormat like the money columns; a
    ''' negative stored discount is returned as its positive magnitude.
    ''' </summary>
    Public Function Bundle_Discount(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional ByVal GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Dim Discount As String = ""
        Dim tStr As String = ""
        Dim sSql As String
        sSql = "select discount from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Discount = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Discount = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Return Discount
    End Function
    ''' <summary>
    ''' Reads the markup column with the same currency formatting and sign dropping as the discount,
    ''' so a markup of -3 and one of 3 print identically.
    ''' </summary>
    Public Function Bundle_Markup(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional ByVal GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Dim Markup As String = ""
        Dim tStr As String = ""
        Dim sSql As String
        sSql = "select markup from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Markup = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Markup = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Return Markup
    End Function
    ''' <summary>
    ''' Returns lotuid from the matched masterbundle row without any numeric formatting.
    ''' </summary>
    Public Function Bundle_LotUID(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional ByVal GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Dim LotID As String = ""
        Dim tStr As String = ""
        Dim sSql As String
        sSql = "select lotuid from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The field value is converted implicitly to String on assignment, whatever type
                ' the column holds.
                LotID = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return LotID
    End Function
    ''' <summary>
    ''' Returns NAME of the MASTER1 record whose CODE equals mastercode1 of the tran2 row for this
    ''' voucher code and serial with trantype 1. These lookups take no grid serial, so they address
    ''' a line only by voucher and serial.
    ''' </summary>
    Public Function PC_Name(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim Result As String = ""
        Dim tStr As String = ""
        ' Because of IN, several tran2 matches can yield several MASTER1 rows; only the row
        ' current after opening is read, and with no ORDER BY the query does not fix which one
        ' that is.
        Dim sSql As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Same MASTER1 lookup through mastercode1 as PC_Name, returning the Alias column.
    ''' </summary>
    Public Function PC_Alias(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim Result As String = ""
        Dim tStr As String = ""
        Dim sSql As String = "SELECT Alias FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Same MASTER1 lookup through mastercode1 as PC_Name, returning PRINTNAME.
    ''' </summary>
    Public Function PC_PrintName(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim Result As String = ""
        Dim tStr As String = ""
        Dim sSql As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Reads v1 directly from the tran2 row; no MASTER1 lookup is involved.
    ''' </summary>
    Public Function PC_MainQty(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim Result As String = ""
        Dim tStr As String = ""
        Dim sSql As String = "select v1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The raw value goes through KPMainQtyFormat only when it is not null, so a null
                ' quantity prints as an empty string rather than a formatted zero.
                Result = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Treats v4 of the tran2 row as a MASTER1 code and returns that record's NAME; if no MASTER1
    ''' record has that code the result is empty.
    ''' </summary>
    Public Function PC_MainUnit(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim Result As String = ""
        Dim tStr As String = ""
        Dim sSql As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select v4 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return Result

    End Function
    ''' <summary>
    ''' Reads v5 from the tran2 row and formats it with KPAltQtyFormat.
    ''' </summary>
    Public Function PC_AltQty(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim Result As String = ""
        Dim tStr As String = ""
        Dim sSql As String = "select v5 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Result

    End Function
    ''' <summary>
    ''' Treats v7 of the tran2 row as a MASTER1 code and returns that record's NAME, with the same
    ''' empty result when nothing matches.
    ''' </summary>
    Public Function PC_AltUnit(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim Result As String = ""
        Dim tStr As String = ""
        Dim sSql As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select v7 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1)"


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return Result

    End Function
    ''' <summary>
    ''' Reads v8 from the tran2 row and formats it with KPSubQtyFormat.
    ''' </summary>
    Public Function PC_SubQty(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim Result As String = ""
        Dim tStr As String = ""
        Dim sSql As String = "select v8 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1"


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Result

    End Function
    ''' <summary>
    ''' Treats v10 of the tran2 row as a MASTER1 code and returns that record's NAME, with the same
    ''' empty result when nothing matches.
    ''' </summary>
    Public Function PC_SubUnit(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        Dim Result As String = ""
        Dim tStr As String = ""
        Dim sSql As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select v10 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and trantype=1)"


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tStr = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' As with every function here, KP_DBFY_Rs is left open on this query, so code that reads
        ' the recordset after calling any of these functions sees this result, not its own.
        Return Result

    End Function
End Class
