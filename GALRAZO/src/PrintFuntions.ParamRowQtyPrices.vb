' Reads one column from the itemparameterdetails row matched by voucher code, item serial number
' and parameter serial number (default 1) and returns it as printable text. Every function builds
' a select statement from those three numbers, closes the shared recordset
' GlobalConntion.KP_DBFY_Rs if it is open, reopens it on GlobalConntion.KP_DBFY_Conn and reads
' field 0 of the row it lands on. Because all of them reuse that one recordset, each call replaces
' whatever query it held before, so a caller must finish with a previous result first. A missing
' row or NULL column yields an empty string, and numeric columns come back formatted without their
' sign.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System

Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the Para5 column passed through MasterParameterCode2Name, so the stored value is
    ''' treated as a code and the printed text is whatever that function returns for it.
    ''' MasterNameQry starts empty and is replaced only when a row exists and Para5 is not NULL,
    ''' which is what makes the result empty in both of those cases.
    ''' </summary>
    Public Function Param5_Value(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MasterNameQry As String = ""

        Dim PQry As String
        ' The Long arguments are concatenated straight into the text, so vchcode 120, item 3 and
        ' the default ParaSrno give "...where vchcode=120 and itemsrno=3 and srno=1"; the trailing
        ' empty string adds nothing.
        PQry = "select Para5 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        ' State 1 is the ADO open state. Calling Open on a recordset that is already open raises
        ' an error, so closing it here is what lets every function in this class reuse the same
        ' recordset call after call.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Param5_Value = ""
        ' Only the current row after Open is read; if more than one row matches the three keys,
        ' the others are ignored.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then MasterNameQry = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
        End If

        Param5_Value = MasterNameQry

    End Function

    ''' <summary>
    ''' Returns field 0, the BCN column, converted to a string as stored, with no formatting. The
    ''' result is empty when no row matches or BCN is NULL.
    ''' </summary>
    Public Function UBC_No(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        UBC_No = ""
        Dim Param_Value As String

        Dim PQry As String
        PQry = "select BCN,BatchNo from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Param_Value = ""

        ' The same guards apply as in Param5_Value: the field is read only when a row was returned
        ' and its value is not NULL.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Param_Value = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If

        UBC_No = Param_Value
    End Function

    ''' <summary>
    ''' Returns MainQty formatted by KPMainQtyFormat. A negative stored quantity is printed without
    ''' its sign, because the line that re-formats the value multiplied by -1 runs after the first
    ''' format call.
    ''' </summary>
    Public Function Param_Qty_Main(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_Qty_Main = ""

        Param_Value = ""

        PQry = "select MainQty from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' With no matching row, Param_Value keeps the empty string set above, and that is what
        ' gets returned.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Value = KPMainQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
                ' The first format call always runs, and for a negative value this line overwrites
                ' its result. Example: MainQty -12.5 becomes KPMainQtyFormat(12.5), so 12.5 and
                ' -12.5 print identically. Zero is not negated, because the test is strictly below
                ' zero.
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Param_Value = KPMainQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1)

            End If
        End If

        Param_Qty_Main = Param_Value
    End Function

    ''' <summary>
    ''' Same lookup and sign rule as Param_Qty_Main, but on the AltQty column with KPAltQtyFormat as
    ''' the formatter.
    ''' </summary>
    Public Function Param_Qty_Alt(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_Qty_Alt = ""

        Param_Value = ""

        PQry = "select AltQty from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Value = KPAltQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
                ' A stored AltQty of -4 is printed as KPAltQtyFormat(4); the earlier signed result
                ' is discarded.
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Param_Value = KPAltQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1)

            End If
        End If

        Param_Qty_Alt = Param_Value
    End Function

    ''' <summary>
    ''' Same lookup and sign rule on the SubQty column, formatted by KPSubQtyFormat. A stored SubQty
    ''' of -3 therefore prints as KPSubQtyFormat(3).
    ''' </summary>
    Public Function Param_Qty_Sub(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_Qty_Sub = ""

        Param_Value = ""

        PQry = "select SubQty from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' No row or a NULL SubQty leaves the result empty rather than a formatted zero.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Value = KPSubQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Param_Value = KPSubQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1)

            End If
        End If

        Param_Qty_Sub = Param_Value
    End Function

    ''' <summary>
    ''' Returns the V5 column as text from NumToWords.KPCurrencyFormat, called with 2 as its second
    ''' argument. Like the quantity functions it prints the magnitude only, so -250 and 250 give the
    ''' same text.
    ''' </summary>
    Public Function Param_Amount(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_Amount = ""

        Param_Value = ""

        PQry = "select V5 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The same currency call and argument 2 recur in every price function below.
                ' Changing how amounts print means editing each function separately, since they
                ' share no helper.
                Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If

        Param_Amount = Param_Value
    End Function

    ''' <summary>
    ''' Returns the ListPrice column through the same currency formatting and sign removal as
    ''' Param_Amount.
    ''' </summary>
    Public Function Param_ListPrice(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_ListPrice = ""

        Param_Value = ""

        PQry = "select ListPrice from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                ' A NULL ListPrice never reaches KPCurrencyFormat, because the IsDBNull guard
                ' above skips formatting entirely.
                Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If

        Param_ListPrice = Param_Value
    End Function

    ''' <summary>
    ''' Returns the V4 column through the same currency formatting and sign removal. Only the column
    ''' name distinguishes this function from Param_Amount, which reads V5.
    ''' </summary>
    Public Function Param_Price(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_Price = ""

        Param_Value = ""

        PQry = "select V4 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If

        Param_Price = Param_Value
    End Function

    ''' <summary>
    ''' Returns SalePrice1 as unsigned currency text. Param_SalesPrice2 and Param_SalesPrice3 below
    ''' differ from this one only in the column name.
    ''' </summary>
    Public Function Param_SalesPrice1(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_SalesPrice1 = ""

        Param_Value = ""

        PQry = "select SalePrice1 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                ' For SalePrice1 -99.5, only the call with 99.5 determines the returned text.
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If

        Param_SalesPrice1 = Param_Value
    End Function

    ''' <summary>
    ''' Reads the SalePrice2 column; its NULL handling, sign handling and formatting match
    ''' Param_SalesPrice1.
    ''' </summary>
    Public Function Param_SalesPrice2(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_SalesPrice2 = ""

        Param_Value = ""

        PQry = "select SalePrice2 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If

        Param_SalesPrice2 = Param_Value
    End Function

    ''' <summary>
    ''' Reads the SalePrice3 column; its NULL handling, sign handling and formatting match
    ''' Param_SalesPrice1.
    ''' </summary>
    Public Function Param_SalesPrice3(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_SalesPrice3 = ""

        Param_Value = ""

        PQry = "select SalePrice3 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If

        Param_SalesPrice3 = Param_Value
    End Function

    ''' <summary>
    ''' Returns the MRP column as currency text with any minus sign removed. No row or a NULL value
    ''' returns an empty string.
    ''' </summary>
    Public Function Param_MRP(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_MRP = ""

        Param_Value = ""

        PQry = "select MRP from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If

        Param_MRP = Param_Value
    End Function

    ''' <summary>
    ''' Returns the Markup column through the currency formatter rather than a percentage format, so
    ''' it prints like a price. A negative markup loses its sign.
    ''' </summary>
    Public Function Param_Markup(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_Markup = ""

        Param_Value = ""

        PQry = "select Markup from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                ' The comparison with zero is made on the raw field value, before any formatting,
                ' so the formatted text never affects which branch runs.
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If

        Param_Markup = Param_Value
    End Function

    ''' <summary>
    ''' Returns the Discount column as currency text, using the same absolute-value rule, so a
    ''' stored -15 prints exactly as 15 does.
    ''' </summary>
    Public Function Param_Discount(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_Discount = ""

        Param_Value = ""

        PQry = "select Discount from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Param_Value = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If

        Param_Discount = Param_Value
    End Function

    ''' <summary>
    ''' Returns the LotNo column as stored. Unlike the numeric lookups, it applies no formatter and
    ''' no sign handling.
    ''' </summary>
    Public Function Param_LotNo(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim Param_Value As String
        Dim PQry As String
        Param_LotNo = ""

        Param_Value = ""

        PQry = "select LotNo from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(PQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            ' The field value is assigned to a String variable, so it is converted implicitly. A
            ' NULL LotNo is caught by IsDBNull first and leaves the empty default.
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Param_Value = GlobalConntion.KP_DBFY_Rs.Fields(0).Value

        End If

        ' As in every function here, the shared recordset is left open on this query after the
        ' function returns; the next call to any of these functions closes it.
        Param_LotNo = Param_Value
    End Function

End Class
