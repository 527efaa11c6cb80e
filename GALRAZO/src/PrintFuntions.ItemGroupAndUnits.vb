' Looks up text columns of MASTER1 rows tied to an item, for printing, and returns the first value
' found or an empty string. The item is found either through a TRAN2 line (TRANTYPE 1, matching
' voucher code and serial number) or, when the serial number is negative, directly by treating the
' voucher code as the item's MASTER1 code. From the item row, the query may follow one or two code
' columns (PARENTGRP, V46, V1, V4, V8) to another MASTER1 row before reading NAME, ALIAS,
' PRINTNAME or T1. Every method reuses the class-level recordset KP_DBFY_Rs on KP_DBFY_Conn, so
' each call closes whatever that recordset held before.
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Reads ALIAS from the item row itself, with no hop through another code column.
    ''' </summary>
    Public Function Item_Alias(TMPVCHCODE As Long, TMPSRNO As Long) As String
        ' TMPSTR stays empty when no row matches or the column is null, so callers get "" rather
        ' than Nothing. SQRY is assigned but never read.
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        ' For voucher 500, serial 3, the inner query returns MASTERCODE1 from the TRAN2 line with
        ' TRANTYPE 1, SRNO 3 and VCHCODE 500, say item 2001, and the outer query reads ALIAS of
        ' MASTER1 code 2001. The Long values are concatenated as bare digits, so no quoting is
        ' needed.
        SQLSTRING = "SELECT Alias FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2" + _
                       " WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        ' A negative serial number makes TMPVCHCODE itself the item's MASTER1 code, so a caller
        ' with only an item code can pass, for example, (2001, -1).
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT Alias FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        End If
        ' State 1 is the ADO open state. Open fails on an already open recordset, so it must be
        ' closed first, and any caller still reading KP_DBFY_Rs loses its rows at this point.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The cursor and lock types are passed on every call. Only the first field of the current
        ' row is read afterwards.
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        ' The value is read only when RecordCount reports a positive count. A zero or negative
        ' count leaves TMPSTR empty.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the first row is used. Because the query uses IN with no ORDER BY, several
            ' matching TRAN2 lines could yield several rows in no set order. A non-null value is
            ' converted to String on assignment.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' Returns the NAME of the row named by the item's PARENTGRP, a two-level lookup: TRAN2 line,
    ''' then item, then parent row.
    ''' </summary>
    Public Function Item_Group(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        ' With item 2001 whose PARENTGRP is 77, the result is the NAME of MASTER1 code 77. If
        ' PARENTGRP points at no existing code, the result is "".
        SQLSTRING = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT PARENTGRP FROM MASTER1 WHERE CODE " + _
                        "IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        If TMPSRNO < 0 Then
            ' With a negative serial, the TRAN2 level is skipped and the parent is read from
            ' MASTER1 code TMPVCHCODE.
            SQLSTRING = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT PARENTGRP FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' Same path as Item_Group, but it returns the parent row's ALIAS instead of its NAME.
    ''' </summary>
    Public Function Item_Group_Alias(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT PARENTGRP FROM MASTER1 WHERE CODE " + _
                        "IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT PARENTGRP FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' Follows the item's V46 column to another MASTER1 row and returns that row's name.
    ''' </summary>
    Public Function Item_Catogery(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        ' For voucher 500, serial 3, resolving to item 2001 with V46 = 310, the result is the name
        ' of code 310.
        SQLSTRING = "select name from master1 where code in (select v46 from master1 where code in " + _
                      "(select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode =" & TMPVCHCODE & " ))"

        ' A negative serial reads V46 straight from MASTER1 code TMPVCHCODE.
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT name FROM MASTER1 WHERE CODE IN (SELECT v46 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' Three hops: from the item row through its V46 column, then that row's PARENTGRP, to the name
    ''' of the final row. A missing link at any level gives "".
    ''' </summary>
    Public Function Item_Catogery_Group(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        ' Item 2001 with V46 = 310, and row 310 with PARENTGRP = 40, gives the name of code 40.
        SQLSTRING = "select name from master1 where code in (select parentgrp from master1 where code in (select v46 from master1 where code in " + _
                     "(select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode =" & TMPVCHCODE & " )))"

        ' Without a TRAN2 line, the chain starts from MASTER1 code TMPVCHCODE and still follows
        ' V46, then PARENTGRP.
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT name FROM MASTER1 WHERE CODE IN (select parentgrp from master1 where code in (SELECT v46 FROM " + _
                        "MASTER1 WHERE CODE = " & TMPVCHCODE & " ))"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' Returns the NAME of the row whose code sits in the item's V1 column. The _Alias, _Print_Name
    ''' and _UQC variants below walk the same V1 path but read a different column.
    ''' </summary>
    Public Function Item_Main_Unit(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        SQLSTRING = "SELECT  NAME FROM  MASTER1 WHERE CODE IN (SELECT V1 FROM MASTER1 WHERE CODE IN " + _
                    "(SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        ' Negative serial: V1 is read from MASTER1 code TMPVCHCODE directly.
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT name FROM MASTER1 WHERE CODE IN (SELECT V1 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' Same shape as Item_Main_Unit, but it follows the item's V8 column instead of V1.
    ''' </summary>
    Public Function Item_Sub_Unit(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        SQLSTRING = "SELECT  NAME FROM  MASTER1 WHERE CODE IN (SELECT V8 FROM MASTER1 WHERE CODE IN " + _
                    "(SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        ' Negative serial: V8 comes from MASTER1 code TMPVCHCODE.
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT name FROM MASTER1 WHERE CODE IN (SELECT V8 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' Same shape again, following the item's V4 column.
    ''' </summary>
    Public Function Item_Alt_Unit(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        SQLSTRING = "SELECT  NAME FROM  MASTER1 WHERE CODE IN (SELECT V4 FROM MASTER1 WHERE CODE IN " + _
                     "(SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        ' Negative serial: V4 comes from MASTER1 code TMPVCHCODE.
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT name FROM MASTER1 WHERE CODE IN (SELECT V4 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function

    ''' <summary>
    ''' Follows V1 like Item_Main_Unit but returns the target row's ALIAS, which may be null and
    ''' then yields "".
    ''' </summary>
    Public Function Item_Main_Unit_Alias(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        SQLSTRING = "SELECT ALIAS FROM  MASTER1 WHERE CODE IN (SELECT V1 FROM MASTER1 WHERE CODE IN " + _
                    "(SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT V1 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' The V8 path, returning ALIAS of the row it points to.
    ''' </summary>
    Public Function Item_Sub_Unit_Alias(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        SQLSTRING = "SELECT ALIAS FROM  MASTER1 WHERE CODE IN (SELECT V8 FROM MASTER1 WHERE CODE IN " + _
                    "(SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT V8 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' The V4 path, returning ALIAS of the row it points to.
    ''' </summary>
    Public Function Item_Alt_Unit_Alias(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        SQLSTRING = "SELECT ALIAS FROM  MASTER1 WHERE CODE IN (SELECT V4 FROM MASTER1 WHERE CODE IN " + _
                     "(SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT V4 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' Follows V1 and returns PRINTNAME of the target row. No fallback to NAME is made when
    ''' PRINTNAME is null.
    ''' </summary>
    Public Function Item_Main_Unit_Print_Name(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        SQLSTRING = "SELECT PRINTNAME FROM  MASTER1 WHERE CODE IN (SELECT V1 FROM MASTER1 WHERE CODE IN " + _
                   "(SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT V1 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' The V8 path, returning PRINTNAME.
    ''' </summary>
    Public Function Item_Sub_Unit_Print_Name(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        SQLSTRING = "SELECT PRINTNAME FROM  MASTER1 WHERE CODE IN (SELECT V8 FROM MASTER1 WHERE CODE IN " + _
                     "(SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT V8 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' The V4 path, returning PRINTNAME.
    ''' </summary>
    Public Function Item_Alt_Unit_Print_Name(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        SQLSTRING = "SELECT PRINTNAME FROM  MASTER1 WHERE CODE IN (SELECT V4 FROM MASTER1 WHERE CODE IN " + _
                    "(SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT V4 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' Follows V1 and returns column T1 of the target row. Any non-null T1 value is converted to
    ''' String on return.
    ''' </summary>
    Public Function Item_Main_Unit_UQC(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        SQLSTRING = "SELECT T1 FROM  MASTER1 WHERE CODE IN (SELECT V1 FROM MASTER1 WHERE CODE IN " + _
                    "(SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        ' Negative serial: the unit code is taken from MASTER1 code TMPVCHCODE's V1.
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT T1 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
    ''' <summary>
    ''' The V8 path, returning column T1 of the row it points to. Like the others, it closes and
    ''' reopens the shared recordset.
    ''' </summary>
    Public Function Item_Sub_Unit_UQC(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TMPSTR As String = "", SQLSTRING, SQRY As String
        SQLSTRING = "SELECT T1 FROM  MASTER1 WHERE CODE IN (SELECT V8 FROM MASTER1 WHERE CODE IN " + _
                     "(SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )) "
        ' Negative serial: V8 is read from MASTER1 code TMPVCHCODE.
        If TMPSRNO < 0 Then
            SQLSTRING = "SELECT T1 FROM MASTER1 WHERE CODE IN (SELECT V8 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " )"
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        SQRY = ""
        ' A result with no rows leaves the empty string initialised at the top of the method.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
        End If
        Return TMPSTR
    End Function
End Class
