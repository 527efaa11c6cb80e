' Looks up single values from the master1 table for one record, chosen by its numeric code, and
' returns each value as a string for printing. Every function builds a one-column SELECT, closes
' the shared KP_DBFY_Rs recordset if it is open, reopens it on KP_DBFY_Conn, and reads field 0 of
' the current row. All of them reuse the same recordset, so each call discards whatever KP_DBFY_Rs
' held before. A caller must therefore finish with its own rows from that recordset before calling
' any of these. A missing row or a null column gives an empty string instead of an error. Only the
' opening-balance lookup reformats its value, and the two unit lookups follow a stored code to a
' second master1 row.
Imports System.Data.OleDb
Imports ADODB
Imports System.Data.SqlClient

Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns column T54 for the record whose code is TMPMASTCODE. Field4 through Field20 read T54
    ''' through T70, so the column number is the field number plus 50; for example,
    ''' Item_Option_Field9_Master reads T59.
    ''' </summary>
    Function Item_Option_Field4_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        ' The code is appended as its decimal text, so 101 gives "select T54 from master1 where
        ' code= 101"; the trailing empty string adds nothing to the query.
        Dim TMPQRY As String = "select T54 from master1 where code= " & TMPMASTCODE & ""
        ' State 1 is adStateOpen. The recordset is closed first because ADO raises an error when
        ' Open is called on an already open recordset, and closing it also ends any earlier use of
        ' the same recordset.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Opening with a connection object needs KP_DBFY_Conn to be open already. The recordset
        ' stays open after return, holding this row until the next lookup closes it.
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        ' If no row has this code, TMPNAME stays empty. If several rows share the code, only the
        ' first row is read, because the cursor sits on the first record after Open.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The IsDBNull check comes first because a DBNull value cannot be converted to String,
            ' so a null column also yields an empty string.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Implicit conversion turns the field value into its string form, so a numeric
                ' column comes back as its text.
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Same steps as Item_Option_Field4_Master, reading T55 (5 plus 50).
    ''' </summary>
    Function Item_Option_Field5_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T55 from master1 where code= " & TMPMASTCODE & ""
        ' Closing here also discards the row left open by whichever lookup ran before, so two of
        ' these calls can't share one open recordset.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T56 for the given code; returns an empty string for no row or a null value.
    ''' </summary>
    Function Item_Option_Field6_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T56 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T57; a code of 0 or a negative code is sent as is and simply returns empty if no
    ''' record has it.
    ''' </summary>
    Function Item_Option_Field7_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T57 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T58 with the same close, reopen and null-check sequence.
    ''' </summary>
    Function Item_Option_Field8_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T58 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T59; the text of the column is returned without trimming or formatting.
    ''' </summary>
    Function Item_Option_Field9_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T59 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T60, the first of the option fields whose column number ends in zero; the mapping is
    ''' still field number plus 50.
    ''' </summary>
    Function Item_Option_Field10_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T60 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T61 for the record with code TMPMASTCODE.
    ''' </summary>
    Function Item_Option_Field11_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T61 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T62; like the others, it leaves KP_DBFY_Rs open on the result afterwards.
    ''' </summary>
    Function Item_Option_Field12_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T62 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T63 for the given code.
    ''' </summary>
    Function Item_Option_Field13_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T63 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T64; a null column gives an empty string.
    ''' </summary>
    Function Item_Option_Field14_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T64 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T65 for the given code.
    ''' </summary>
    Function Item_Option_Field15_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T65 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T66 for the given code.
    ''' </summary>
    Function Item_Option_Field16_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T66 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T67 for the given code.
    ''' </summary>
    Function Item_Option_Field17_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T67 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T68 for the given code.
    ''' </summary>
    Function Item_Option_Field18_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T68 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T69 for the given code.
    ''' </summary>
    Function Item_Option_Field19_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T69 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T70, the last column in the option-field run (20 plus 50).
    ''' </summary>
    Function Item_Option_Field20_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T70 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T6, outside the T54 to T70 run. The purchase counterpart reads T7, and the two markup
    ''' lookups read T8 and T9, so sale and purchase values sit in adjacent columns.
    ''' </summary>
    Function Item_Sale_Compound_Discount_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T6 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Whatever is stored in T6 is returned as text exactly as converted, with no
                ' numeric formatting applied.
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T7 for the given code, returned as unformatted text.
    ''' </summary>
    Function Item_Purchase_Compound_Discount_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T7 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T77; Item_Note2_Master reads the next column, T78.
    ''' </summary>
    Function Item_Note1_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T77 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T78 for the given code; a null note gives an empty string.
    ''' </summary>
    Function Item_Note2_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T78 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T8 for the given code, returned as unformatted text.
    ''' </summary>
    Function Item_Sale_Compound_Markup_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T8 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Reads T9 for the given code, returned as unformatted text.
    ''' </summary>
    Function Item_Purchase_Compound_Markup_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select T9 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Returns a name, not a stored column of the item itself. The item's v1 column holds the code
    ''' of another master1 record, and the name of that record is returned.
    ''' </summary>
    Function Item_Main_Unit_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        ' For example, if item 101 has v1 = 7, the subquery yields 7 and the outer query returns
        ' the name of record 7. If v1 is null, m.code = null matches no row, so the result is
        ' empty.
        Dim TMPQRY As String = "select m.name from master1 as m where m.code=(select v1 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        ' RecordCount here counts rows of the outer query. An item whose v1 points to a code with
        ' no record also gives an empty string, the same as an unknown item code.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Returns v10 itself, not a name looked up through it, unlike the two unit functions that use
    ''' a subquery.
    ''' </summary>
    Function Item_Sub_Conversion_Type_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        Dim TMPQRY As String = "select v10 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' This is the only function here that reformats its value before returning it.
    ''' </summary>
    Function Item_Sub_Opnening_Balance_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        ' The column name V11 is written in upper case here, while the previous function uses
        ' lower-case v10 for its column.
        Dim TMPQRY As String = "select V11 from master1 where code= " & TMPMASTCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The raw V11 value goes to KPCurrencyFormat with 2 as its second argument, and
                ' that result is returned. This runs only after the null check, so a null V11
                ' returns an empty string without calling KPCurrencyFormat.
                TMPNAME = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return TMPNAME
    End Function
    ''' <summary>
    ''' Works like Item_Main_Unit_Master but follows the V12 column. The item's V12 holds the code
    ''' of another master1 record, and that record's name is returned.
    ''' </summary>
    Function Item_Packing_Unit_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPNAME As String = ""
        ' For example, if item 101 has V12 = 15, the result is the name of record 15. A null V12
        ' or a code with no record yields an empty string.
        Dim TMPQRY As String = "select m.name from master1 as m where m.code=(select V12 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, (KP_DBFY_Conn), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim TMPRETVAL As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPNAME
    End Function

End Class
