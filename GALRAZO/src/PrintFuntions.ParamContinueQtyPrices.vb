' Builds print-layout text for the rows stored against one voucher item in itemparameterdetails,
' with one function per column: barcode, main, alternate and sub quantities, V5, list price, V4,
' three sale prices and MRP. Every data function follows the same path: it builds a SELECT
' filtered by voucher code and item serial number, reopens the shared recordset KP_DBFY_Rs on
' KP_DBFY_Conn, and walks every row, appending one "{SET_LEFT,*}{TEXT,value,width,align}" command
' plus CRLF for that row. They all reuse that one recordset, so each call closes whatever an
' earlier call left open, and a caller must take one function's result before calling the next.
' Quantities go through KPMainQtyFormat, KPAltQtyFormat or KPSubQtyFormat, and money goes through
' KPCurrencyFormat with 2 as its second argument. UBC_Image returns an empty string.
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports VB = Microsoft.VisualBasic
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns one command line per matching row, carrying the BCN column in a 40-wide, L-aligned
    ''' TEXT field. BatchNo is selected but only field 0 is read. With no matching rows the result
    ''' stays the empty string set at the start.
    ''' </summary>
    Public Function UBC_No_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim TMPCLNO As String

        UBC_No_Continue = ""
        Dim strSQL As String

        ' Both keys are Long, so they enter the SQL as plain digits. There is no ORDER BY, so the
        ' lines come out in whatever order the database returns the rows.
        strSQL = "select BCN,BatchNo from itemparameterdetails where " _
            & "vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "

        ' KP_DBFY_Rs is shared by every function here, and State 1 is the ADO open state. Closing
        ' first is required because calling Open on a recordset that is already open raises an ADO
        ' error.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' A dynamic cursor with optimistic locking is requested even though the rows are only read
        ' forward once.
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPCLNO = ""
        ' A RecordCount of zero or less skips the loop and leaves the result empty. ADO reports -1
        ' when it cannot tell the count.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                ' A non-null BCN is inserted as it stands, with no formatting call. Any comma or
                ' brace in the value therefore lands directly inside the command text.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    UBC_No_Continue = UBC_No_Continue & "{SET_LEFT,*}{TEXT," & KP_DBFY_Rs.Fields(0).Value & ",40,L}" & vbCrLf
                End If
                ' A null BCN still yields a line with an empty TEXT value, so here the number of
                ' lines always equals the number of rows.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    UBC_No_Continue = UBC_No_Continue & "{SET_LEFT,*}{TEXT,,40,L}" & vbCrLf
                End If
                ' MoveNext runs after both null checks for the current row. Without it the loop
                ' would never reach EOF.
                KP_DBFY_Rs.MoveNext()
            Loop
        Else
        End If
    End Function

    ''' <summary>
    ''' Accepts the same arguments as the other functions but never reads them, and it returns the
    ''' empty string, so it adds nothing to the layout.
    ''' </summary>
    Public Function UBC_Image(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        UBC_Image = ""
    End Function

    ''' <summary>
    ''' Emits right-aligned, 16-wide lines from MainQty, formatted by KPMainQtyFormat. For example,
    ''' rows 5, -3 and NULL give KPMainQtyFormat(5) at 16,R, then KPMainQtyFormat(-3) and
    ''' KPMainQtyFormat(3) both at 16,R, then KPMainQtyFormat(0) at 40,L. That is four lines from
    ''' three rows.
    ''' </summary>
    Public Function Param_Qty_Main_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim TMPCLNO As String

        Param_Qty_Main_Continue = ""
        Dim strSQL As String
   
        strSQL = "select MainQty from itemparameterdetails where " _
            & "vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & ""

        ' This close also discards any rows a previous function in this class left in the shared
        ' recordset.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPCLNO = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    ' The raw field value goes to the formatter unconverted, so the formatter
                    ' receives whatever type the provider returns for MainQty.
                    Param_Qty_Main_Continue = Param_Qty_Main_Continue & "{SET_LEFT,*}{TEXT," & KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value) & ",16,R}" & vbCrLf
                    ' A negative value adds a second line holding the value multiplied by -1. Such
                    ' a row therefore produces two lines: the signed figure first, then its
                    ' magnitude.
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Param_Qty_Main_Continue = Param_Qty_Main_Continue & "{SET_LEFT,*}{TEXT," & KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1) & ",16,R}" & vbCrLf
                    End If
                End If
                ' A null MainQty prints the formatted zero, but in a 40-wide, L-aligned field
                ' rather than the 16,R used for real values.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    Param_Qty_Main_Continue = Param_Qty_Main_Continue & "{SET_LEFT,*}{TEXT," & KPMainQtyFormat(0) & ",40,L}" & vbCrLf
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        Else
        End If
    End Function

    ''' <summary>
    ''' Reads AltQty and formats it through KPAltQtyFormat, walking the rows the same way as the
    ''' main-quantity function. Non-null values go at 16,R, negatives add a magnitude line, and
    ''' nulls print KPAltQtyFormat(0) at 40,L.
    ''' </summary>
    Public Function Param_Qty_Alt_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim TMPCLNO As String

        Param_Qty_Alt_Continue = ""
        Dim strSQL As String
     
        strSQL = "select AltQty from itemparameterdetails where " _
            & "vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "

        ' Reopening the shared recordset here overwrites any result set an earlier call still
        ' held.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPCLNO = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    Param_Qty_Alt_Continue = Param_Qty_Alt_Continue & "{SET_LEFT,*}{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value) & ",16,R}" & vbCrLf
                    ' The sign test uses the raw field value, so a zero AltQty gives a single
                    ' line.
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Param_Qty_Alt_Continue = Param_Qty_Alt_Continue & "{SET_LEFT,*}{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1) & ",16,R}" & vbCrLf
                    End If
                End If
                ' This null check runs after the non-null branch, and the two checks are
                ' exclusive, so each row takes exactly one of them.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    Param_Qty_Alt_Continue = Param_Qty_Alt_Continue & "{SET_LEFT,*}{TEXT," & KPAltQtyFormat(0) & ",40,L}" & vbCrLf
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        Else
        End If
    End Function
    ''' <summary>
    ''' Reads SubQty and formats it with KPSubQtyFormat. The row walk, the negative-value extra line
    ''' and the null-as-zero line all follow the main-quantity function.
    ''' </summary>
    Public Function Param_Qty_Sub_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim TMPCLNO As String

        Param_Qty_Sub_Continue = ""
        Dim strSQL As String
    
        strSQL = "select SubQty from itemparameterdetails where " _
            & "vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPCLNO = ""
        ' No matching rows returns the empty string, which adds no lines to the layout.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    Param_Qty_Sub_Continue = Param_Qty_Sub_Continue & "{SET_LEFT,*}{TEXT," & KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value) & ",16,R}" & vbCrLf
                    ' For example, a SubQty of -2 produces KPSubQtyFormat(-2) and then
                    ' KPSubQtyFormat(2), both 16 wide and right-aligned.
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Param_Qty_Sub_Continue = Param_Qty_Sub_Continue & "{SET_LEFT,*}{TEXT," & KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1) & ",16,R}" & vbCrLf
                    End If
                End If
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    Param_Qty_Sub_Continue = Param_Qty_Sub_Continue & "{SET_LEFT,*}{TEXT," & KPSubQtyFormat(0) & ",40,L}" & vbCrLf
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        Else
        End If
    End Function
    ''' <summary>
    ''' Reads column V5 and formats it with KPCurrencyFormat, passing 2 as the second argument in
    ''' every call, including the negative and null cases.
    ''' </summary>
    Public Function Param_Amount_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim TMPCLNO As String

        Param_Amount_Continue = ""
        Dim strSQL As String
  
        strSQL = "select V5 from itemparameterdetails where " _
            & "vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPCLNO = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    ' For example, a V5 of -12.5 produces KPCurrencyFormat(-12.5, 2) and then
                    ' KPCurrencyFormat(12.5, 2), both at 16,R. A V5 of 12.5 produces only the
                    ' first form with a positive value.
                    Param_Amount_Continue = Param_Amount_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",16,R}" & vbCrLf
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Param_Amount_Continue = Param_Amount_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2) & ",16,R}" & vbCrLf
                    End If
                End If
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    ' A null V5 becomes KPCurrencyFormat(0, 2) in a 40-wide, L-aligned field.
                    Param_Amount_Continue = Param_Amount_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(0, 2) & ",40,L}" & vbCrLf
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        Else
        End If
    End Function

    ''' <summary>
    ''' Reads ListPrice and formats it with KPCurrencyFormat(value, 2), using the same row walk as
    ''' the V5 function.
    ''' </summary>
    Public Function Param_ListPrice_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim TMPCLNO As String

        Param_ListPrice_Continue = ""
        Dim strSQL As String
  
        ' Only voucher code and item serial number filter the rows, so every parameter row of that
        ' item contributes lines.
        strSQL = "select ListPrice from itemparameterdetails where " _
            & "vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPCLNO = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    Param_ListPrice_Continue = Param_ListPrice_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",16,R}" & vbCrLf
                    ' A negative ListPrice yields two lines, the signed amount and then its
                    ' magnitude.
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Param_ListPrice_Continue = Param_ListPrice_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2) & ",16,R}" & vbCrLf
                    End If
                End If
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    Param_ListPrice_Continue = Param_ListPrice_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(0, 2) & ",40,L}" & vbCrLf
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        Else
        End If
    End Function

    ''' <summary>
    ''' Reads column V4 and formats it as currency with 2 as the second argument. Nulls print the
    ''' formatted zero at 40,L.
    ''' </summary>
    Public Function Param_Price_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim TMPCLNO As String

        Param_Price_Continue = ""
        Dim strSQL As String
  
        strSQL = "select V4 from itemparameterdetails where " _
            & "vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' This reopen replaces whatever an earlier call in this class left in KP_DBFY_Rs.
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPCLNO = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    Param_Price_Continue = Param_Price_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",16,R}" & vbCrLf
                    ' The negative branch multiplies the raw field value by -1 before formatting,
                    ' so the second line carries the positive amount.
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Param_Price_Continue = Param_Price_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2) & ",16,R}" & vbCrLf
                    End If
                End If
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    Param_Price_Continue = Param_Price_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(0, 2) & ",40,L}" & vbCrLf
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        Else
        End If
    End Function
    ''' <summary>
    ''' Reads SalePrice1 and formats it with KPCurrencyFormat(value, 2). The row walk and the
    ''' negative and null handling match the V4 function.
    ''' </summary>
    Public Function Param_SalesPrice1_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim TMPCLNO As String

        Param_SalesPrice1_Continue = ""
        Dim strSQL As String
  
        strSQL = "select SalePrice1 from itemparameterdetails where " _
            & "vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPCLNO = ""
        ' A RecordCount of zero or less returns the empty string without touching the rows.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    Param_SalesPrice1_Continue = Param_SalesPrice1_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",16,R}" & vbCrLf
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Param_SalesPrice1_Continue = Param_SalesPrice1_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2) & ",16,R}" & vbCrLf
                    End If
                End If
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    Param_SalesPrice1_Continue = Param_SalesPrice1_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(0, 2) & ",40,L}" & vbCrLf
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        Else
        End If
    End Function
    ''' <summary>
    ''' Reads SalePrice2 and formats it with KPCurrencyFormat(value, 2), one or two lines per row,
    ''' following the other price functions.
    ''' </summary>
    Public Function Param_SalesPrice2_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim TMPCLNO As String

        Param_SalesPrice2_Continue = ""
        Dim strSQL As String
  
        strSQL = "select SalePrice2 from itemparameterdetails where " _
            & "vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPCLNO = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    Param_SalesPrice2_Continue = Param_SalesPrice2_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",16,R}" & vbCrLf
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Param_SalesPrice2_Continue = Param_SalesPrice2_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2) & ",16,R}" & vbCrLf
                    End If
                End If
                ' A null SalePrice2 still produces one line, the formatted zero at 40,L, so the
                ' output keeps a line for that row.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    Param_SalesPrice2_Continue = Param_SalesPrice2_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(0, 2) & ",40,L}" & vbCrLf
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        Else
        End If
    End Function
    ''' <summary>
    ''' Reads SalePrice3 and formats it with KPCurrencyFormat(value, 2), following the other price
    ''' functions.
    ''' </summary>
    Public Function Param_SalesPrice3_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim TMPCLNO As String

        Param_SalesPrice3_Continue = ""
        Dim strSQL As String
   
        strSQL = "select SalePrice3 from itemparameterdetails where " _
            & "vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPCLNO = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    Param_SalesPrice3_Continue = Param_SalesPrice3_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",16,R}" & vbCrLf
                    ' For example, a SalePrice3 of -7 gives KPCurrencyFormat(-7, 2) then
                    ' KPCurrencyFormat(7, 2). A value of 7 gives only the first form.
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Param_SalesPrice3_Continue = Param_SalesPrice3_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2) & ",16,R}" & vbCrLf
                    End If
                End If
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    Param_SalesPrice3_Continue = Param_SalesPrice3_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(0, 2) & ",40,L}" & vbCrLf
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        Else
        End If
    End Function

    ''' <summary>
    ''' Reads MRP and formats it with KPCurrencyFormat(value, 2). Each non-null row gives one 16,R
    ''' line, or two lines when the value is negative, and each null row gives the formatted zero at
    ''' 40,L.
    ''' </summary>
    Public Function Param_MRP_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim TMPCLNO As String

        Param_MRP_Continue = ""
        Dim strSQL As String
   
        strSQL = "select MRP from itemparameterdetails where " _
            & "vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The shared recordset is reopened here, so the caller must have consumed any earlier
        ' function's result before this call.
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPCLNO = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    Param_MRP_Continue = Param_MRP_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",16,R}" & vbCrLf
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Param_MRP_Continue = Param_MRP_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2) & ",16,R}" & vbCrLf
                    End If
                End If
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    ' The null case uses KPCurrencyFormat(0, 2) with width 40 and L alignment,
                    ' unlike the 16,R used for real MRP values.
                    Param_MRP_Continue = Param_MRP_Continue & "{SET_LEFT,*}{TEXT," & KPCurrencyFormat(0, 2) & ",40,L}" & vbCrLf
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        Else
        End If
    End Function


End Class
