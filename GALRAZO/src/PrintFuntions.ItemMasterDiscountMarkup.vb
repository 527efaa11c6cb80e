' Turns single settings of an item's row in the master1 table into display strings, with one
' function per column. Each function takes a master1 code and splices it into an SQL string. It
' runs that query through the shared KP_DBFY_Rs recordset on KP_DBFY_Conn, closing the recordset
' first if it is open. Columns that hold another row's code are resolved by a nested query to that
' row's name. Numeric columns go through KPCurrencyFormat, and small coded integers map to fixed
' labels. All functions reuse one recordset and leave it open, so each call replaces whatever the
' previous call, or any other code using KP_DBFY_Rs, had loaded.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports ADODB


Partial Public Class PrintFuntions
#Region "Master1 Table Functions"

    ''' <summary>
    ''' Returns the name of the master1 row whose code is stored in column V35 of the row identified
    ''' by TMPMASTCODE. It returns an empty string when either row is missing or the name is null.
    ''' The other reference lookups in this region repeat these steps with a different column.
    ''' </summary>
    Function Item_Purchase_Account_Name_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        ' For example, if TMPMASTCODE is 500 and that row's V35 holds 12, the inner select yields
        ' 12 and the outer select returns the name of code 12. A null V35, or one pointing at no
        ' row, makes the outer select match nothing. The = comparison takes one value from the
        ' subquery, so code is relied on to identify a single row.
        strSQl = "select m.name from master1 as m where m.code=(select V35 from master1 where code= " & TMPMASTCODE & ")"
        ' State 1 is ADO's open state. Calling Open on a recordset that is already open raises an
        ' error, so the shared recordset must be closed before reuse.
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        ' The recordset stays open after the function returns and is closed only by the next call
        ' that reuses it.
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        ' Only the first field of the first row is read. When the query returns nothing, the
        ' initial empty string is the result.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The field's Object value is converted to String implicitly on assignment.
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Same nested lookup as above, but follows the code stored in column V36 to the referenced
    ''' row's name.
    ''' </summary>
    Function Item_MC_Name_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V36 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Same nested lookup, following the code in column V37. An empty result means the item has no
    ''' referenced row or that row has no name.
    ''' </summary>
    Function Item_Vendor_Name_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V37 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Same nested lookup, following the code in column V38 to the referenced row's name.
    ''' </summary>
    Function Item_Default_Sale_Unit_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V38 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Same nested lookup, following the code in column V39 to the referenced row's name.
    ''' </summary>
    Function Item_Default_Purchase_Unit_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V39 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Same nested lookup, but reads column V4 of the item's row rather than a column from the V35
    ''' to V52 run used by its neighbours.
    ''' </summary>
    Function Item_Alt_Unit_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V4 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Same nested lookup, following the code in column V40 to the referenced row's name.
    ''' </summary>
    Function Item_Tax_Category_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V40 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Reads column V41 straight from the item's own row, with no second lookup, and returns it
    ''' formatted rather than as a name.
    ''' </summary>
    Function Item_Sale_Disount_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select V41 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Non-null values are passed to KPCurrencyFormat with 2 as the second argument. A
                ' null keeps the empty string instead of producing a formatted zero, so callers
                ' can tell an unset value from a stored 0.
                tmpstr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Direct read of column V42 from the item's row, formatted the same way as V41.
    ''' </summary>
    Function Item_Purchase_Disount_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select V42 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Direct read of column V43 from the item's row, formatted through KPCurrencyFormat with 2.
    ''' Null or missing rows give an empty string.
    ''' </summary>
    Function Item_Sale_Markup_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select V43 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Direct read of column V44 from the item's row, formatted the same way as the other numeric
    ''' columns.
    ''' </summary>
    Function Item_Purchase_Markup_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select V44 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Maps the integer in column V45 of the item's row to a fixed label instead of resolving it
    ''' through another master1 row.
    ''' </summary>
    Function Item_Type_Of_Item_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select V45 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Codes 0 to 3 map to the four labels. For example, a stored 2 yields Services.
                ' Any other number falls through every branch and leaves the empty string, the
                ' same result as a null or a missing row.
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    tmpstr = "Trading"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    tmpstr = "Manufacturing"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    tmpstr = "Services"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    tmpstr = "Assembly"

                End If
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Nested lookup following the code in column V46 to the referenced row's name.
    ''' </summary>
    Function Item_Category1_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V46 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Nested lookup following the code in column V47 to the referenced row's name.
    ''' </summary>
    Function Item_Category2_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V47 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Nested lookup following the code in column V48 to the referenced row's name.
    ''' </summary>
    Function Item_Tax_Goods_Service_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V48 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Column V49 is treated as a reference, so this returns the referenced row's name rather than
    ''' a numeric amount like the direct V41 to V44 reads.
    ''' </summary>
    Function Item_Sale_Specific_Discount_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V49 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Direct read of column V5 from the item's row, formatted through KPCurrencyFormat with 2 like
    ''' the other numeric columns.
    ''' </summary>
    Function Item_Alt_Conversion_Factor_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select V5 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Nested lookup following the code in column V50, returning a name rather than a number.
    ''' </summary>
    Function Item_Purchase_Specific_Discount_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V50 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Nested lookup following the code in column V51, returning a name rather than a number.
    ''' </summary>
    Function Item_Sale_Specific_Markup_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V51 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Nested lookup following the code in column V52. It is the last of the reference columns
    ''' handled by this region.
    ''' </summary>
    Function Item_Purchase_Specific_Markup_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select m.name from master1 as m where m.code=(select V52 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Maps the integer in column V53 of the item's row to one of three labels.
    ''' </summary>
    Function Item_Pick_Item_Info_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select V53 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Only 0, 1 and 2 are recognised. Any other stored number returns an empty string,
                ' the same result as a null field or an unknown code.
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    tmpstr = "Not Required"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    tmpstr = "From Item Description"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    tmpstr = "From Item Add. Feild"

                End If
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Maps the integer in column V54 of the item's row to one of five labels.
    ''' </summary>
    Function Item_Saleman_Mode_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select V54 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Values 0 to 4 are checked in order. For example, a stored 3 passes the first
                ' three tests and matches the fourth, giving Per Alt Qty. Numbers outside that
                ' range return an empty string.
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    tmpstr = "Percentage"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    tmpstr = "Lumpsum Amt"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    tmpstr = "Per Main Qty."
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    tmpstr = "Per Alt Qty."
                ElseIf KP_DBFY_Rs.Fields(0).Value = 4 Then
                    tmpstr = "Per Sub Qty."

                End If
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Direct read of column V55, formatted through KPCurrencyFormat with 2. A null gives an empty
    ''' string, not a zero amount.
    ''' </summary>
    Function Item_Saleman_Commission_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select V55 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tmpstr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Direct read of column V6 of the item's row.
    ''' </summary>
    Function Item_Alt_Conversion_Type_Master(ByVal TMPMASTCODE As Long) As String
        Dim tmpstr As String = ""
        Dim strSQl As String
        Dim TMPVAL As String
        strSQl = "select V6 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strSQl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPVAL = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Unlike the other direct reads, the value is neither formatted nor mapped to a
                ' label. It is returned with the default conversion to String.
                tmpstr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return tmpstr
    End Function

#End Region

End Class
