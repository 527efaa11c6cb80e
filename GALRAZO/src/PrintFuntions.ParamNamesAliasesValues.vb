' Looks up item master fields and per-line item parameter data as strings for print output. Each
' function runs SQL through the shared recordset KP_DBFY_Rs on KP_DBFY_Conn, so every call
' discards whatever an earlier call left in it. The _Name functions read a parameter caption from
' parameterconfig, chosen by the V11 flag of the item's parent group. The _Alias_Continue and
' _Value_Continue functions walk every itemparameterdetails row of one voucher line and emit one
' {SET_LEFT,*}{TEXT,...,40,L} line per row. Option Strict Off lets field values convert implicitly
' to String and Integer; when a query finds no row or a null value, the result is "".
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class PrintFuntions


    ''' <summary>
    ''' Returns column V7 of the master row whose code is TMPMASTCODE, passed through
    ''' NumToWords.KPCurrencyFormat with 2 as its second argument. Only the first row is read, and
    ''' "" comes back when there is no row or the value is null.
    ''' </summary>
    Public Function Item_Alt_Opening_Balance_Master(ByVal TMPMASTCODE As Long) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String = "select V7 from master1 where code= " & TMPMASTCODE & ""
        ' ADO raises an error when Open is called on a recordset that is already open, so the
        ' shared recordset is closed first.
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        ' In ADO, 2 is adOpenDynamic and 3 is adLockOptimistic. The same pair is used by every
        ' query in this class.
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        Dim tmprate As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                MTmpStr = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' The inner query takes V8 of the item as the code of another master1 row, and the outer query
    ''' returns that row's name. A missing item, a null V8, or a V8 matching no code all give "".
    ''' </summary>
    Public Function Item_Sub_Unit_Master(ByVal TMPMASTCODE As Long) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String = "select m.name from master1 as m where m.code=(select V8 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        Dim tmprate As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The field value is converted implicitly to String here, which works only because
                ' Option Strict is Off.
                MTmpStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' Returns V9 of the item's master row as a string with no formatting, unlike the V7 lookup
    ''' above, which formats its value.
    ''' </summary>
    Public Function Item_Sub_Conversion_Factor_Master(ByVal TMPMASTCODE As Long) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String = "select V9 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        Dim tmprate As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                MTmpStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' Runs two queries and uses the first row of each. First it reads V11 of the parent group of
    ''' the item on voucher TMPVCHCODE, line TMPSRNO. If that value is 0, null or absent, p1 comes
    ''' from the parameterconfig row with itemgrpcode -1. Otherwise p1 comes from the row for the
    ''' parent group's own code. For example, V11 = 3 selects that group's p1, while V11 = 0 selects
    ''' the -1 row.
    ''' </summary>
    Public Function Param1_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String
        Dim val1 As Integer = 0
        SqlStr = "select V11 from master1 where code in (select parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " )) "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' val1 is an Integer, so a V11 that is non-numeric or outside the Integer range
                ' raises a conversion error here.
                val1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' val1 stays 0 when the first query found no row or a null, so those cases take the same
        ' -1 path as an explicit zero.
        If val1 = 0 Then
            SqlStr = "select p1 from parameterconfig where itemgrpcode=-1 "
        Else
            ' This repeats the parent-group subquery instead of using a stored group code. It
            ' depends on the same vchcode and itemsrno values as the V11 lookup.
            SqlStr = "select p1 from parameterconfig where itemgrpcode in (select parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  )) "
        End If
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                MTmpStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' Emits one output line per itemparameterdetails row of the voucher line. Each Para1 code is
    ''' turned into text by MasterParameterCode2Alias. Rows come in whatever order the database
    ''' returns them, as the query has no ORDER BY.
    ''' </summary>
    Public Function Param1_Alias_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Para1 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        Dim tmpstr As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' MoveNext at the end of each pass is what moves the loop toward EOF. Without it the
            ' loop would never end.
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT," & MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value) & ",40,L}" & ControlChars.NewLine
                End If
                ' A null Para1 still produces a line with empty text, so the number of output
                ' lines always equals the number of rows. For example, three rows with the middle
                ' one null give three lines, the middle one blank.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT,,40,L}" & ControlChars.NewLine
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' Walks the same rows as Param1_Alias_Continue but converts each Para1 code with
    ''' MasterParameterCode2Name instead. Both functions emit one line per row of the same query,
    ''' including blank lines for nulls.
    ''' </summary>
    Public Function Param1_Value_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Para1 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        Dim tmpstr As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    ' The looked-up text is inserted directly between commas in the markup. Any
                    ' comma or brace inside it ends up in the layout string unchanged.
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT," & MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value) & ",40,L}" & ControlChars.NewLine
                End If
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT,,40,L}" & ControlChars.NewLine
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' Works the same way as Param1_Name but reads column p2. It uses the same V11 test and the
    ''' same -1 fallback row.
    ''' </summary>
    Public Function Param2_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String
        Dim val1 As Integer = 0
        SqlStr = "select V11 from master1 where code in (select parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  )) "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                val1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' A zero, null or missing V11 selects the shared itemgrpcode -1 configuration, as in
        ' Param1_Name.
        If val1 = 0 Then
            SqlStr = "select p2 from parameterconfig where itemgrpcode=-1 "
        Else
            SqlStr = "select p2 from parameterconfig where itemgrpcode in (select parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  )) "
        End If
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                MTmpStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' Lists the Para2 codes of the voucher line as aliases, one markup line per row. A null
    ''' becomes an empty text field.
    ''' </summary>
    Public Function Param2_Alias_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Para2 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        Dim tmpstr As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT," & MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value) & ",40,L}" & ControlChars.NewLine
                End If
                ' Having two separate If tests on IsDBNull means exactly one of the two appends
                ' runs for each row.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT,,40,L}" & ControlChars.NewLine
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' Lists the Para2 codes of the voucher line as names, producing the same line count as
    ''' Param2_Alias_Continue for the same inputs.
    ''' </summary>
    Public Function Param2_Value_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Para2 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        Dim tmpstr As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT," & MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value) & ",40,L}" & ControlChars.NewLine
                End If
                ' A blank entry keeps this line lined up with the rows that do have values.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT,,40,L}" & ControlChars.NewLine
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' Works the same way as Param1_Name but reads column p3 from parameterconfig after the same
    ''' V11 check.
    ''' </summary>
    Public Function Param3_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String
        Dim val1 As Integer = 0
        SqlStr = "select V11 from master1 where code in (select parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  )) "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                val1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' As in the other _Name functions, only a nonzero V11 makes the lookup use the item's
        ' parent group code.
        If val1 = 0 Then
            SqlStr = "select p3 from parameterconfig where itemgrpcode=-1 "
        Else
            SqlStr = "select p3 from parameterconfig where itemgrpcode in (select parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  )) "
        End If
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                MTmpStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' Emits alias lines for Para3 of each itemparameterdetails row on the voucher line. It returns
    ''' "" when the line has no rows.
    ''' </summary>
    Public Function Param3_Alias_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Para3 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        Dim tmpstr As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT," & MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value) & ",40,L}" & ControlChars.NewLine
                End If
                ' A null Para3 gives an empty 40,L text field rather than skipping the row.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT,,40,L}" & ControlChars.NewLine
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' Emits name lines for Para3, walking the same rows as Param3_Alias_Continue.
    ''' </summary>
    Public Function Param3_Value_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Para3 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        Dim tmpstr As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    ' MasterParameterCode2Name receives the raw field value, converted implicitly
                    ' under Option Strict Off.
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT," & MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value) & ",40,L}" & ControlChars.NewLine
                End If
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT,,40,L}" & ControlChars.NewLine
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' Works the same way as Param1_Name but reads column p4. When V11 is 0, null or absent, it
    ''' uses the row with itemgrpcode -1.
    ''' </summary>
    Public Function Param4_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String
        Dim val1 As Integer = 0
        SqlStr = "select V11 from master1 where code in (select parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  )) "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                val1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' The decision rests on val1 alone, so a group whose V11 is nonzero but has no
        ' parameterconfig row returns "".
        If val1 = 0 Then
            SqlStr = "select p4 from parameterconfig where itemgrpcode=-1 "
        Else
            SqlStr = "select p4 from parameterconfig where itemgrpcode in (select parentgrp from master1 where code in (select itemcode from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  )) "
        End If
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                MTmpStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MTmpStr
    End Function
    ''' <summary>
    ''' Emits alias lines for Para4 of each row on the voucher line through
    ''' MasterParameterCode2Alias. Null entries become blank text fields.
    ''' </summary>
    Public Function Param4_Alias_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim MTmpStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Para4 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, 2, 3)
        Dim tmpstr As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    ' Each appended piece ends with ControlChars.NewLine, so the returned string
                    ' carries a trailing newline whenever at least one row exists.
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT," & MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value) & ",40,L}" & ControlChars.NewLine
                End If
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then
                    MTmpStr = MTmpStr & "{SET_LEFT,*}{TEXT,,40,L}" & ControlChars.NewLine
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return MTmpStr
    End Function
End Class
