' Builds text for invoice print fields from one voucher: every function takes a voucher code and a
' serial number and returns a string. Item fields read a master1 column through the tran2 row that
' matches the serial number and voucher. Header fields and totals read tran1, tran2 or the GST
' summary tables, and the tax totals try gstsummary first and then GSTSummaryOtherVch. Every query
' runs on the shared recordset KP_DBFY_Rs over KP_DBFY_Conn, so each function closes it if it is
' open and leaves it open on its own result, and the connection must be open before any call. Tax
' amounts are made positive before they are returned.
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Reads column t67 of the master1 record whose code is the mastercode1 of the tran2 row with
    ''' trantype 1, this serial number and this voucher. If the subquery matches several codes, only
    ''' the first returned record is used. No record or a NULL value gives empty text, and the value
    ''' becomes a String through implicit conversion on assignment.
    ''' </summary>
    Public Function Item_Opt_Field17(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        ' The two numbers are joined straight into the SQL text, so voucher 105 and serial 2 give
        ' "...srno=2 and vchcode=105)".
        tmpsql = "select t67 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        ' Every function shares this recordset, so a result left open by an earlier call is closed
        ' first; ADO raises an error when Open is called on a recordset that is already open.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then

                StrSQLQuery = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return StrSQLQuery
    End Function
    ''' <summary>
    ''' Same lookup as Item_Opt_Field17, but it returns column t68.
    ''' </summary>
    Public Function Item_Opt_Field18(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        tmpsql = "select t68 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then

                StrSQLQuery = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return StrSQLQuery
    End Function
    ''' <summary>
    ''' Same lookup as Item_Opt_Field17, but it returns column t69.
    ''' </summary>
    Public Function Item_Opt_Field19(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        tmpsql = "select t69 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then

                StrSQLQuery = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return StrSQLQuery
    End Function
    ''' <summary>
    ''' Same lookup as Item_Opt_Field17, but it returns column t70.
    ''' </summary>
    Public Function Item_Opt_Field20(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        tmpsql = "select t70 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then

                StrSQLQuery = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return StrSQLQuery
    End Function
    ''' <summary>
    ''' Same lookup as Item_Opt_Field17, but it returns column t77.
    ''' </summary>
    Public Function Item_Notes1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        tmpsql = "select t77 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then

                StrSQLQuery = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return StrSQLQuery
    End Function
    ''' <summary>
    ''' Same lookup as Item_Opt_Field17, but it returns column t78.
    ''' </summary>
    Public Function Notes2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        tmpsql = "select t78 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then

                StrSQLQuery = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return StrSQLQuery
    End Function
    ''' <summary>
    ''' Returns the voucher's actualamt as unformatted text with its sign dropped, reading only the
    ''' first row if several match. GSTSummaryOtherVch is read only when gstsummary has no row for
    ''' the voucher. A gstsummary row that holds NULL gives empty text and does not trigger that
    ''' fallback.
    ''' </summary>
    Public Function Taxable_Value_Invoice(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim CurDataBaseTable As String = ""
        Dim STRSQL As String = "SELECT actualamt FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull((KP_DBFY_Rs.Fields(0).Value)) = False Then

                ' A negative amount is flipped, so -1500.5 becomes 1500.5, which then turns into
                ' text on assignment to the String variable.
                If (KP_DBFY_Rs.Fields(0).Value) < 0 Then

                    CurDataBaseTable = (KP_DBFY_Rs.Fields(0).Value) * -1

                Else
                    CurDataBaseTable = KP_DBFY_Rs.Fields(0).Value


                End If

            End If
        Else

            ' The same read runs against the other-voucher summary when gstsummary returned no
            ' rows for this voucher.
            STRSQL = "SELECT actualamt FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull((KP_DBFY_Rs.Fields(0).Value)) = False Then

                    If (KP_DBFY_Rs.Fields(0).Value) < 0 Then

                        CurDataBaseTable = (KP_DBFY_Rs.Fields(0).Value) * -1

                    Else
                        CurDataBaseTable = KP_DBFY_Rs.Fields(0).Value


                    End If

                End If
            End If

        End If
        Return CurDataBaseTable
    End Function


    ''' <summary>
    ''' Returns the voucher's CGST, SGST and IGST total as an absolute value passed to
    ''' KPCurrencyFormat with 2. It gives empty text when neither summary table yields a non-NULL
    ''' total.
    ''' </summary>
    Public Function GST_Value_Invoice(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        ' In SQL, adding the three sums gives NULL if any one of them is NULL, and the
        ' other-voucher summary is then read. With no matching rows, SUM still returns one row,
        ' holding NULL, so the other-voucher summary is read as well. For example, CGST 90 +
        ' SGST 90 + IGST 0 gives 180.
        tmpsql = "SELECT SUM(cgstamt)+sum(sgstamt)+sum(igstamt) FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        ' Unlike Taxable_Value_Invoice, this test also sends a NULL total to the fallback branch,
        ' not only an empty result.
        If KP_DBFY_Rs.RecordCount > 0 AndAlso IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' A negative total such as -180 is flipped to 180 before formatting, so the
                ' printed figure never carries a minus sign.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then

                    StrSQLQuery = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
                Else

                    StrSQLQuery = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                End If

            End If
        Else

            ' The other-voucher summary is queried only when the gstsummary query gives no
            ' total.
            tmpsql = "SELECT SUM(cgstamt)+sum(sgstamt)+sum(igstamt) FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            ' If this query also yields no row or a NULL total, StrSQLQuery keeps the empty text
            ' set earlier.
            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then

                        StrSQLQuery = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
                    Else

                        StrSQLQuery = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                    End If

                End If
            End If

        End If
        Return StrSQLQuery

    End Function
    ''' <summary>
    ''' Same two-table lookup as GST_Value_Invoice, but it sums only cgstamt. A voucher with no
    ''' gstsummary rows gets one NULL SUM row, so its value is read from GSTSummaryOtherVch. If both
    ''' tables give NULL, the result is empty text.
    ''' </summary>
    Public Function CGST_Value_Invoice(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        tmpsql = "SELECT SUM(cgstamt)  FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The sign test applies to the summed value: rows of -45 and -45 sum to -90, which
                ' is flipped to 90 before it reaches KPCurrencyFormat.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then

                    StrSQLQuery = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
                Else

                    StrSQLQuery = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                End If


            End If
        Else

            tmpsql = "SELECT SUM(cgstamt)  FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            ' Rows in the other-voucher table are summed by the same rule, and a NULL sum there
            ' leaves the result empty.
            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then

                        StrSQLQuery = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
                    Else

                        StrSQLQuery = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                    End If


                End If
            End If

        End If


        Return StrSQLQuery

    End Function
    ''' <summary>
    ''' Same two-table lookup as CGST_Value_Invoice, but it sums sgstamt.
    ''' </summary>
    Public Function SGST_Value_Invoice(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        tmpsql = "SELECT SUM(sgstamt)  FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' A negative SGST sum is made positive before formatting, as in the CGST and total
                ' functions.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then

                    StrSQLQuery = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
                Else

                    StrSQLQuery = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                End If

            End If
        Else

            tmpsql = "SELECT SUM(sgstamt)  FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            ' When GSTSummaryOtherVch also has no non-NULL sum for the voucher, empty text is
            ' returned.
            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then

                        StrSQLQuery = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
                    Else

                        StrSQLQuery = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                    End If

                End If
            End If
        End If

        Return StrSQLQuery

    End Function

    ''' <summary>
    ''' Returns the NAME of the master1 record whose code equals V3 on the voucher's tran1 row. It
    ''' gives empty text when no record matches or the name is NULL.
    ''' </summary>
    Public Function Sale_Purchase_Type(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        tmpsql = "select NAME FROM MASTER1 WHERE CODE IN (SELECT V3 from tran1 where vchcode=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then

                StrSQLQuery = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return StrSQLQuery
    End Function
    ''' <summary>
    ''' Sums v11 over every trantype 1 tran2 row of the voucher, whatever the serial number. The sum
    ''' is returned as raw text with its sign kept, and no rows give a NULL SUM and so empty text.
    ''' </summary>
    Public Function Item_Net_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        tmpsql = "select sum(v11) from tran2 where trantype=1 and vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then

                StrSQLQuery = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return StrSQLQuery
    End Function
    ''' <summary>
    ''' Returns the fixed text PENDING****** for any arguments, without touching the database or the
    ''' shared recordset. The four functions that follow behave the same way.
    ''' </summary>
    Public Function Cess_Value_Invoice(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Return "PENDING******"
    End Function
    Public Function Additional_Cess_Value_Invoice(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Return "PENDING******"
    End Function
    Public Function Addl_Cess_CGST_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Return "PENDING******"
    End Function
    Public Function Addl_Cess_IGST_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Return "PENDING******"
    End Function
    Public Function Addl_Cess_SGST_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Return "PENDING******"
    End Function
    ''' <summary>
    ''' Runs the same sum as Item_Net_Value but passes it to KPCurrencyFormat with 2. Unlike the tax
    ''' totals, a negative sum is not flipped here.
    ''' </summary>
    Public Function Item_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        tmpsql = "select sum(v11) from tran2 where trantype=1 and vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then

                StrSQLQuery = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)

            End If
        End If
        Return StrSQLQuery
    End Function
    ''' <summary>
    ''' Returns the voucher's PurcBillNo from tran1 as text, or empty text when the row is missing
    ''' or the column is NULL.
    ''' </summary>
    Public Function Org_Purchase_BillNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        tmpsql = "select PurcBillNo from Tran1 where vchcode=" & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then

                StrSQLQuery = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return StrSQLQuery
    End Function
    ''' <summary>
    ''' Reads PurcBillDate from the voucher's tran1 row. It gives empty text when no row exists or
    ''' the date is NULL.
    ''' </summary>
    Public Function Org_Purchase_BillDate(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim StrSQLQuery As String = ""
        Dim tmpsql As String

        tmpsql = "select PurcBillDate from Tran1 where vchcode=" & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        StrSQLQuery = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then

                ' The pattern gives a two-digit day, a two-digit month and a four-digit year
                ' joined by hyphens. The capital MM is needed because lowercase mm would format
                ' minutes.
                StrSQLQuery = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")

            End If
        End If
        Return StrSQLQuery
    End Function
End Class
