' Looks up one column of a voucher item's parameter row in the itemparameterdetails table and
' returns it as text for printing, with an empty string when there is no row or the column is
' null. Each function builds its own SQL, closes the shared recordset KP_DBFY_Rs if it is open,
' reopens it on KP_DBFY_Conn and reads the first column of the first row returned. The functions
' ending in First always read the row with srno=1, while the Para functions read the row chosen by
' ParaSrno and turn the stored code into a display alias or name. Because every call reuses
' KP_DBFY_Rs, a caller that is walking that recordset loses its position after calling any of
' these functions.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the Markup of parameter row 1 for the given voucher code and item serial number,
    ''' formatted to two decimals, or an empty string. ParaSrno is accepted but the query always
    ''' uses srno=1.
    ''' </summary>
    Function Param_Markup_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        ' The Long arguments are concatenated straight into the SQL, so they appear as plain
        ' numeric literals in the where clause.
        MySql2 = "select Markup from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"

        ' State 1 means the shared recordset is still open from an earlier query, and it must be
        ' closed before Open can be called again.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        ' With no matching row the function returns the initial empty string.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null Markup also returns an empty string rather than formatting zero.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then

                ' The value is formatted first and is then replaced on the next line if it is
                ' negative.
                ParaValue = NumToWords.KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value), 2)
                ' Negative markups are printed without their sign, so -12.5 and 12.5 give the same
                ' two-decimal text.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then ParaValue = NumToWords.KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
            End If
        End If
        Return ParaValue
    End Function

    ''' <summary>
    ''' Same lookup as Param_Markup_First but for the Discount column of row 1, also formatted to
    ''' two decimals with the sign dropped.
    ''' </summary>
    Function Param_Discount_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select Discount from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then

                ParaValue = NumToWords.KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value), 2)
                ' A discount stored as -3 is therefore printed the same as 3.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then ParaValue = NumToWords.KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
            End If
        End If
        Return ParaValue
    End Function

    ''' <summary>
    ''' Returns the LotNo of parameter row 1 as stored, converted to String on assignment, or an
    ''' empty string when the row or value is missing.
    ''' </summary>
    Function Param_LotNo_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select LotNo from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then

                ' No formatting is applied, so the text matches the stored column.
                ParaValue = (KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function
    ''' <summary>
    ''' Returns the TrackingID of parameter row 1 unchanged, or an empty string when there is no row
    ''' or the column is null.
    ''' </summary>
    Function Param_TrackingID_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select TrackingID from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then

                ParaValue = (KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function

    ''' <summary>
    ''' Returns the Narration text of parameter row 1, or an empty string; the extra space in the
    ''' SQL has no effect on the query.
    ''' </summary>
    Function Param_Narration_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select Narration from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  and srno=1"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then

                ParaValue = (KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function


    ''' <summary>
    ''' Returns the Dated column of parameter row 1 as day-month-year text, or an empty string when
    ''' it is missing.
    ''' </summary>
    Function Param_In_Date_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select Dated from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then

                ' The pattern gives two-digit day and month and a four-digit year separated by
                ' hyphens, whatever the regional date settings are.
                ParaValue = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
        Return ParaValue
    End Function
    ''' <summary>
    ''' Returns the BatchNo of parameter row 1 as stored, or an empty string.
    ''' </summary>
    Function Param_BatchNo_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select BatchNo from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then

                ParaValue = (KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function
    ''' <summary>
    ''' Returns the ExpDated column of parameter row 1 in the same dd-MM-yyyy form as
    ''' Param_In_Date_First.
    ''' </summary>
    Function Param_Expiry_Date_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select ExpDated from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then

                ParaValue = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
        Return ParaValue
    End Function
    ''' <summary>
    ''' Returns the MfgDated column of parameter row 1 in dd-MM-yyyy form, or an empty string.
    ''' </summary>
    Function Param_Mfg_Date_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select MfgDated from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then

                ParaValue = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
        Return ParaValue
    End Function

    ''' <summary>
    ''' Returns the name of the supplier recorded on parameter row 1 rather than its stored code.
    ''' </summary>
    Function Param_Supplier_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        ' The subquery takes the Supplier code from row 1 and the outer query looks that code up
        ' in master1; if no master1 row matches, the recordset is empty and an empty string is
        ' returned.
        MySql2 = "select name from master1 where code in (select Supplier from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then

                ' Only the first name returned is used if more than one master1 row shares the
                ' code.
                ParaValue = (KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function

#Region "Function for Right Side Param"

    ''' <summary>
    ''' Returns the alias for the code stored in Para1 of the parameter row chosen by ParaSrno,
    ''' which defaults to the first row.
    ''' </summary>
    Function Param1_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        ' Unlike the First functions, srno comes from ParaSrno, so callers can read the same
        ' parameter from later rows of the item.
        MySql2 = "select Para1 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The stored value is a code, and MasterParameterCode2Alias turns it into the
                ' alias text that is printed.
                ParaValue = MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function
    ''' <summary>
    ''' Reads the same Para1 code as Param1_Alias, but returns it passed through
    ''' MasterParameterCode2Name instead.
    ''' </summary>
    Function Param1_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select Para1 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' A null Para1 skips the name lookup entirely and returns an empty string.
                ParaValue = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function

    ''' <summary>
    ''' Same as Param1_Alias for the Para2 column of the row chosen by ParaSrno.
    ''' </summary>
    Function Param2_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select Para2 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ParaValue = MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function
    ''' <summary>
    ''' Same as Param1_Value for the Para2 column, returning the name form of the stored code.
    ''' </summary>
    Function Param2_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select Para2 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ParaValue = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function

    ''' <summary>
    ''' Same as Param1_Alias for the Para3 column of the row chosen by ParaSrno.
    ''' </summary>
    Function Param3_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select Para3 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ParaValue = MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function
    ''' <summary>
    ''' Same as Param1_Value for the Para3 column, passing the code through
    ''' MasterParameterCode2Name.
    ''' </summary>
    Function Param3_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select Para3 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ParaValue = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function

    ''' <summary>
    ''' Same as Param1_Alias for the Para4 column of the row chosen by ParaSrno.
    ''' </summary>
    Function Param4_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select Para4 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ParaValue = MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function
    ''' <summary>
    ''' Same as Param1_Value for the Para4 column, passing the code through
    ''' MasterParameterCode2Name.
    ''' </summary>
    Function Param4_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select Para4 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ParaValue = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function

    ''' <summary>
    ''' Same as Param1_Alias for the Para5 column, returning the alias of the stored code.
    ''' </summary>
    Function Param5_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MySql As String, MySql2 As String, ParaValue As String = ""
        MySql2 = "select Para5 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        MySql = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Like the other Para functions, this runs a second lookup through
                ' MasterParameterCode2Alias only when the stored code is not null.
                ParaValue = MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return ParaValue
    End Function

#End Region

End Class
