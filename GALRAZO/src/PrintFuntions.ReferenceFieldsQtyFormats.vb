' Fetches print-time values for one voucher item line: the first matching reference row's number,
' parameters, quantities, amount and tracking text from vchitemref, the first parameter detail row
' from itemparameterdetails, and decimal-place settings from Configuration2 for formatting
' numbers. Each lookup builds its SQL from the voucher code and item serial number passed in. The
' vchitemref and itemparameterdetails lookups all run on the shared KP_DBFY_Rs recordset over
' KP_DBFY_Conn and close it first if it is open, so no caller may still be reading KP_DBFY_Rs when
' one of them is called. Parameter codes become display text through MasterParameterCode2Name or
' MasterParameterCode2Alias, while the format functions open their own recordset. Most lookups
' return an empty string when no row or a null field is found.
Imports ADODB
Imports ADODB.ObjectStateEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Imports ADODB.CursorLocationEnum

Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns Refno of the lowest-srno vchitemref row for the given voucher code and item serial
    ''' number, limited to rows with method=2 and V6=2; the result starts as an empty string, so no
    ''' row or a null Refno returns empty.
    ''' </summary>
    Public Function Reference_No(ByVal TMPVCHCODE As Long, ByVal TMPItmSRNO As Long, Optional Srno As Long = 1) As String

        Dim TmpSQLStr As String = ""
        Dim RsStr As String = ""
        Reference_No = ""
        ' Both IDs are Long, so they concatenate into the SQL as plain digits, e.g. vchcode=1042
        ' and itemsrno=3; top 1 with order by srno picks the earliest reference row when an item
        ' carries several.
        TmpSQLStr = "select top 1 Refno from vchitemref where vchcode=" & TMPVCHCODE & "  and itemsrno=" & TMPItmSRNO & "   and method=2 and V6=2 order by srno"

        ' KP_DBFY_Rs is shared by every lookup here, so it is closed before reopening; ADO raises
        ' an error when an already-open recordset is opened again, and any rows a caller was
        ' holding in it are lost at this point.
        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        ' The field is read only when the recordset reports at least one row, and IsDBNull keeps a
        ' null column from being converted to String.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Reference_No = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Uses the same row selection as Reference_No, but reads para1 and maps the stored parameter
    ''' code to its name.
    ''' </summary>
    Public Function Reference_Param1(ByVal TMPVCHCODE As Long, ByVal TMPItmSRNO As Long, Optional Srno As Long = 1) As String

        Dim TmpSQLStr As String = "", ParamCode1Str As String = ""
        Dim RsStr As String = ""
        TmpSQLStr = "select top 1  para1 from vchitemref where vchcode=" & TMPVCHCODE & "  and itemsrno=" & TMPItmSRNO & "   and method=2 and V6=2 order by srno"

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then ParamCode1Str = KP_DBFY_Rs.Fields(0).Value
        End If
        ' The mapping runs even when no row or a null was found, so in that case
        ' MasterParameterCode2Name receives an empty string and whatever it returns is passed back
        ' to the caller.
        ParamCode1Str = MasterParameterCode2Name(ParamCode1Str)

        Return ParamCode1Str
    End Function
    ''' <summary>
    ''' Para2 counterpart of Reference_Param1, with the same row selection and the same
    ''' unconditional name mapping.
    ''' </summary>
    Public Function Reference_Param2(ByVal TMPVCHCODE As Long, ByVal TMPItmSRNO As Long, Optional Srno As Long = 1) As String

        Dim TmpSQLStr As String = "", ParamCode1Str As String = ""
        Dim RsStr As String = ""
        TmpSQLStr = "select top 1  para2 from vchitemref where vchcode=" & TMPVCHCODE & "  and itemsrno=" & TMPItmSRNO & "   and method=2 and V6=2 order by srno"

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then ParamCode1Str = KP_DBFY_Rs.Fields(0).Value
        End If
        ParamCode1Str = MasterParameterCode2Name(ParamCode1Str)

        Return ParamCode1Str
    End Function
    ''' <summary>
    ''' Para3 counterpart of Reference_Param1, with the same row selection and name mapping.
    ''' </summary>
    Public Function Reference_Param3(ByVal TMPVCHCODE As Long, ByVal TMPItmSRNO As Long, Optional Srno As Long = 1) As String

        Dim TmpSQLStr As String = "", ParamCode1Str As String = ""
        Dim RsStr As String = ""
        TmpSQLStr = "select top 1  para3 from vchitemref where vchcode=" & TMPVCHCODE & "  and itemsrno=" & TMPItmSRNO & "   and method=2 and V6=2 order by srno"

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then ParamCode1Str = KP_DBFY_Rs.Fields(0).Value
        End If
        ParamCode1Str = MasterParameterCode2Name(ParamCode1Str)

        Return ParamCode1Str
    End Function
    ''' <summary>
    ''' Para4 counterpart of Reference_Param1, with the same row selection and name mapping.
    ''' </summary>
    Public Function Reference_Param4(ByVal TMPVCHCODE As Long, ByVal TMPItmSRNO As Long, Optional Srno As Long = 1) As String

        Dim TmpSQLStr As String = "", ParamCode1Str As String = ""
        Dim RsStr As String = ""
        TmpSQLStr = "select  top 1  para4 from vchitemref where vchcode=" & TMPVCHCODE & "  and itemsrno=" & TMPItmSRNO & "   and method=2 and V6=2 order by srno"

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then ParamCode1Str = KP_DBFY_Rs.Fields(0).Value
        End If
        ParamCode1Str = MasterParameterCode2Name(ParamCode1Str)

        Return ParamCode1Str
    End Function
    ''' <summary>
    ''' Para5 counterpart of Reference_Param1, with the same row selection and name mapping.
    ''' </summary>
    Public Function Reference_Param5(ByVal TMPVCHCODE As Long, ByVal TMPItmSRNO As Long, Optional Srno As Long = 1) As String

        Dim TmpSQLStr As String = "", ParamCode1Str As String = ""
        Dim RsStr As String = ""
        TmpSQLStr = "select top 1  para5 from vchitemref where vchcode=" & TMPVCHCODE & "  and itemsrno=" & TMPItmSRNO & "   and method=2 and V6=2 order by srno"

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then ParamCode1Str = KP_DBFY_Rs.Fields(0).Value
        End If
        ParamCode1Str = MasterParameterCode2Name(ParamCode1Str)

        Return ParamCode1Str
    End Function
    ''' <summary>
    ''' Returns MainQty of the first matching reference row as text through
    ''' NumToWords.KPCurrencyFormat, always passing 2 as the second argument and printing only the
    ''' magnitude; it does not consult the decimals configured for KPMainQtyFormat.
    ''' </summary>
    Public Function Reference_MainQty(ByVal TMPVCHCODE As Long, ByVal TMPItmSRNO As Long, Optional Srno As Long = 1) As String

        Dim TmpSQLStr As String = ""
        Dim RsStr As String = ""
        Reference_MainQty = ""
        TmpSQLStr = "select top 1  MainQty from vchitemref where vchcode=" & TMPVCHCODE & "  and itemsrno=" & TMPItmSRNO & "   and method=2 and V6=2 order by srno"

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Reference_MainQty = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' Negative quantities are formatted again from the negated value, overwriting the
                ' first result; for example -12.5 is formatted as 12.5, so the printed quantity
                ' carries no sign.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Reference_MainQty = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If

        Return Reference_MainQty
    End Function
    ''' <summary>
    ''' Follows the same pattern as Reference_MainQty for AltQty: a fixed argument of 2, the sign
    ''' dropped, and an empty string when there is no row or the value is null.
    ''' </summary>
    Public Function Reference_AltQty(ByVal TMPVCHCODE As Long, ByVal TMPItmSRNO As Long, Optional Srno As Long = 1) As String

        Dim TmpSQLStr As String = "", RsStr As String = ""
        Reference_AltQty = ""

        TmpSQLStr = "select  top 1 AltQty from vchitemref where vchcode=" & TMPVCHCODE & "  and itemsrno=" & TMPItmSRNO & "   and method=2 and V6=2 order by srno"

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Reference_AltQty = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' A negative AltQty such as -4 is formatted as 4, replacing the value set just
                ' above.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Reference_AltQty = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If

        Return Reference_AltQty
    End Function
    ''' <summary>
    ''' Follows the same pattern as Reference_MainQty for SubQty, with the same fixed argument of 2
    ''' and the sign dropped.
    ''' </summary>
    Public Function Reference_SubQty(ByVal TMPVCHCODE As Long, ByVal TMPItmSRNO As Long, Optional Srno As Long = 1) As String

        Dim TmpSQLStr As String = "", RsStr As String = ""
        Reference_SubQty = ""

        TmpSQLStr = "select top 1  SubQty from vchitemref where vchcode=" & TMPVCHCODE & "  and itemsrno=" & TMPItmSRNO & "   and method=2 and V6=2 order by srno"

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Reference_SubQty = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' A negative SubQty such as -0.75 is formatted as 0.75, replacing the value set
                ' just above.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Reference_SubQty = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If

        Return Reference_SubQty
    End Function
    ''' <summary>
    ''' Returns Amount without formatting: the value is converted to String implicitly, so its sign
    ''' and the current culture's decimal form are kept, unlike the quantity functions.
    ''' </summary>
    Public Function Reference_Amount(ByVal TMPVCHCODE As Long, ByVal TMPItmSRNO As Long, Optional Srno As Long = 1) As String

        Dim TmpSQLStr As String = "", RsStr As String = ""
        Reference_Amount = ""

        TmpSQLStr = "select top 1 Amount from vchitemref where vchcode=" & TMPVCHCODE & "  and itemsrno=" & TMPItmSRNO & "   and method=2 and V6=2 order by srno"

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Reference_Amount = KP_DBFY_Rs.Fields(0).Value
        End If

        Return Reference_Amount
    End Function
    ''' <summary>
    ''' Returns the T1 text column of the first matching reference row, or an empty string when
    ''' there is no row or the value is null.
    ''' </summary>
    Public Function Reference_Tracking_ID(ByVal TMPVCHCODE As Long, ByVal TMPItmSRNO As Long, Optional Srno As Long = 1) As String

        Dim TmpSQLStr As String = "", RsStr As String = ""
        Reference_Tracking_ID = ""

        TmpSQLStr = "select top 1 T1 from vchitemref where vchcode=" & TMPVCHCODE & "  and itemsrno=" & TMPItmSRNO & "  and method=2 and V6=2 order by srno "

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Reference_Tracking_ID = KP_DBFY_Rs.Fields(0).Value
        End If
        Return Reference_Tracking_ID
    End Function
    ''' <summary>
    ''' Formats a main quantity with the decimal places stored in V7 of the Configuration2 rows that
    ''' have masterCode 6 and MasterType 6; the setting is read again on every call.
    ''' </summary>
    Public Function KPMainQtyFormat(ByVal AmtValue As Double) As String
        Dim rsDEC As ADODB.Recordset
        Dim SqlDEC As String
        SqlDEC = "SELECT * FROM Configuration2 where masterCode = 6 and MasterType = 6 "
        rsDEC = New ADODB.Recordset
        ' A client-side cursor lets RecordCount report the real row count, and using a private
        ' recordset leaves KP_DBFY_Rs untouched.
        rsDEC.CursorLocation = adUseClient
        If rsDEC.State = adStateOpen Then rsDEC.Close()
        rsDEC.Open(SqlDEC, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
        Dim DecimalPlaces As Integer = 0
        If rsDEC.RecordCount > 0 Then
            ' Every matching row is visited and each one overwrites DecimalPlaces, so with several
            ' rows the last one's value wins; with none, the default of 0 stays.
            Do While Not rsDEC.EOF
                DecimalPlaces = rsDEC.Fields("V7").Value ' Valued column in configuration means decimal places...
                rsDEC.MoveNext()
            Loop
        End If
        rsDEC.Close()
        ' FormatNumber rounds to DecimalPlaces digits and applies regional digit grouping; for
        ' example, 1234.567 with V7 = 2 gives 1,234.57 under an English locale, and with 0 places
        ' it gives 1,235.
        KPMainQtyFormat = FormatNumber(AmtValue, DecimalPlaces)
    End Function
    ''' <summary>
    ''' Alt quantity variant of KPMainQtyFormat that reads V10 and falls back to 0 places when no
    ''' configuration row exists.
    ''' </summary>
    Public Function KPAltQtyFormat(ByVal AmtValue As Double) As String
        Dim rsDEC As ADODB.Recordset
        Dim SqlDEC As String
        SqlDEC = "SELECT * FROM Configuration2 where masterCode = 6 and MasterType = 6 "
        rsDEC = New ADODB.Recordset
        rsDEC.CursorLocation = adUseClient
        If rsDEC.State = adStateOpen Then rsDEC.Close()
        rsDEC.Open(SqlDEC, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
        Dim DecimalPlaces As Integer = 0
        If rsDEC.RecordCount > 0 Then
            Do While Not rsDEC.EOF
                DecimalPlaces = rsDEC.Fields("V10").Value ' Valued column in configuration means decimal places...
                rsDEC.MoveNext()
            Loop
        End If
        rsDEC.Close()
        KPAltQtyFormat = FormatNumber(AmtValue, DecimalPlaces)
    End Function
    ''' <summary>
    ''' Sub quantity variant of KPMainQtyFormat that reads V11 and falls back to 0 places when no
    ''' configuration row exists.
    ''' </summary>
    Public Function KPSubQtyFormat(ByVal AmtValue As Double) As String
        Dim rsDEC As ADODB.Recordset
        Dim SqlDEC As String
        SqlDEC = "SELECT * FROM Configuration2 where masterCode = 6 and MasterType = 6 "
        rsDEC = New ADODB.Recordset
        rsDEC.CursorLocation = adUseClient
        If rsDEC.State = adStateOpen Then rsDEC.Close()
        rsDEC.Open(SqlDEC, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
        Dim DecimalPlaces As Integer = 0
        If rsDEC.RecordCount > 0 Then
            Do While Not rsDEC.EOF
                DecimalPlaces = rsDEC.Fields("V11").Value ' Valued column in configuration means decimal places...
                rsDEC.MoveNext()
            Loop
        End If
        rsDEC.Close()
        KPSubQtyFormat = FormatNumber(AmtValue, DecimalPlaces)
    End Function
    ''' <summary>
    ''' Price variant that reads V8; unlike the quantity formats it defaults to 2 places when no
    ''' configuration row exists, so 9.5 prints as 9.50.
    ''' </summary>
    Public Function KPPriceFormat(ByVal AmtValue As Double) As String
        Dim rsDEC As ADODB.Recordset
        Dim SqlDEC As String
        SqlDEC = "SELECT * FROM Configuration2 where masterCode = 6 and MasterType = 6 "
        rsDEC = New ADODB.Recordset
        rsDEC.CursorLocation = adUseClient
        If rsDEC.State = adStateOpen Then rsDEC.Close()
        rsDEC.Open(SqlDEC, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
        Dim DecimalPlaces As Integer = 2
        If rsDEC.RecordCount > 0 Then
            Do While Not rsDEC.EOF
                DecimalPlaces = rsDEC.Fields("V8").Value ' Valued column in configuration means decimal places...
                rsDEC.MoveNext()
            Loop
        End If
        rsDEC.Close()
        KPPriceFormat = FormatNumber(AmtValue, DecimalPlaces)
    End Function

    ''' <summary>
    ''' Returns the alias of the Para1 code on the itemparameterdetails row with srno=1 for the
    ''' given voucher and item serial number; the query has no top or order clause, so if several
    ''' such rows exist, the first one the provider returns is read.
    ''' </summary>
    Public Function Param1_Alias_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ParaSrno As Long = 1) As String

        Dim ParameterStr As String = ""
        Dim TmpSQLStr As String = "", RsStr As String = ""

        TmpSQLStr = "select Para1 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Unlike Reference_Param1, the code is mapped only when a non-null value exists, so a
            ' missing row gives an empty string without calling MasterParameterCode2Alias.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then ParameterStr = MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return ParameterStr
    End Function

    ''' <summary>
    ''' Reads the same row as Param1_Alias_First, but maps Para1 to its name with
    ''' MasterParameterCode2Name.
    ''' </summary>
    Public Function Param1_Value_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ParaSrno As Long = 1) As String

        Dim ParamCode1Str As String = ""
        Dim TmpSQLStr As String = "", RsStr As String = ""

        TmpSQLStr = "select Para1 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then ParamCode1Str = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If

        Return ParamCode1Str
    End Function
    ''' <summary>
    ''' Para2 counterpart of Param1_Alias_First, reading the same srno=1 row and returning its
    ''' alias.
    ''' </summary>
    Public Function Param2_Alias_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ParaSrno As Long = 1) As String

        Dim ParameterStr As String = ""
        Dim TmpSQLStr As String = "", RsStr As String = ""

        TmpSQLStr = "select Para2 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"


        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then ParameterStr = MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return ParameterStr
    End Function

    ''' <summary>
    ''' Para2 counterpart of Param1_Value_First; it returns an empty string when there is no srno=1
    ''' row or Para2 is null.
    ''' </summary>
    Public Function Param2_Value_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ParaSrno As Long = 1) As String

        Dim ParamCode2Str As String = ""
        Dim TmpSQLStr As String = "", RsStr As String = ""

        TmpSQLStr = "select Para2 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"

        If KP_DBFY_Rs.State = adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSQLStr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        RsStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then ParamCode2Str = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If

        Return ParamCode2Str
    End Function
End Class
