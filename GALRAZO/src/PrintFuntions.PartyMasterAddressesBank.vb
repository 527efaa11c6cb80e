' Looks up single text values for a party record in the master1 table, one public function per
' column, each keyed by the record's numeric code. Every function follows the same sequence: build
' a SELECT for one column, close the shared recordset KP_DBFY_Rs if it is still open, reopen it on
' KP_DBFY_Conn, and copy the first row's only field into a string. All the functions reuse that
' one recordset and leave it open on return, so each call discards whatever the previous call, or
' any other user of KP_DBFY_Rs, had loaded. A missing row and a database null both yield an empty
' string, so callers cannot tell the two apart.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Partial Public Class PrintFuntions


    ''' <summary>
    ''' Returns column T11 of the master1 row whose code equals TMPMASTCODE, or an empty string when
    ''' no row matches or T11 is null. Every other function in this class repeats these exact steps
    ''' and differs only in the column it selects.
    ''' </summary>
    Public Function Party_IECode_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        ' The code is concatenated as a number, so TMPMASTCODE = 1042 gives "select T11 from
        ' master1 where code= 1042". The trailing empty string adds nothing to the text.
        Dim SELECTQRY As String = "select T11 from master1 where code= " & TMPMASTCODE & ""
        ' State 1 is adStateOpen. An ADO recordset must be closed before Open can run on it again,
        ' and closing it drops any rows another caller was still reading from KP_DBFY_Rs.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The query opens with a dynamic cursor and optimistic locking, but the code only reads
        ' the value and never writes it back. If Open raises an error, nothing here catches it, so
        ' the error reaches the caller.
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Assigning to the function name sets the implicit return value, but the explicit Return
        ' of RETSTR below is what the caller actually receives.
        Party_IECode_Master = ""
        ' When RecordCount is zero, RETSTR keeps its empty initial value. If several rows share
        ' the same code, only the current row, the first one, is read.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A database null would fail the String conversion below, so the null check leaves
            ' RETSTR as an empty string instead.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The field value is converted to String implicitly, so a non-text column would
                ' come back in its text form.
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Same lookup as Party_IECode_Master, reading column T12 instead of T11.
    ''' </summary>
    Public Function Party_ITPan_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T12 from master1 where code= " & TMPMASTCODE & ""
        ' This closes the recordset that the previous lookup left open, so two of these functions
        ' cannot be read side by side from KP_DBFY_Rs.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_ITPan_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T13. For example, code 7 with T13 null returns "", just as a code with no row
    ''' in master1 does.
    ''' </summary>
    Public Function Party_Station_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T13 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Station_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T14 using the same close, reopen and read-first-field sequence.
    ''' </summary>
    Public Function Party_TelNo_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T14 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_TelNo_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T15. The value is returned as stored, with no trimming or formatting.
    ''' </summary>
    Public Function Party_TIN_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T15 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_TIN_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T16 and returns "" when the row is missing or the field is null.
    ''' </summary>
    Public Function Party_Transport_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T16 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Transport_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T17 for the given code.
    ''' </summary>
    Public Function Party_Ward_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T17 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Ward_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T18. Party_Ship_MobileNo_Master below reads the next column, T19.
    ''' </summary>
    Public Function Party_MobileNo_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T18 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_MobileNo_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T19. Each call reruns the query, so a caller that needs several columns issues
    ''' one round trip per column.
    ''' </summary>
    Public Function Party_Ship_MobileNo_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T19 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Ship_MobileNo_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T2. Party_Add2_Master reads T3, so the address columns are not numbered in the
    ''' same order as the functions appear here.
    ''' </summary>
    Public Function Party_Add1_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T2 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Add1_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T21 for the given code.
    ''' </summary>
    Public Function Party_Website_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T21 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Website_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T24, the first of the consecutive columns T24 to T32 used by the Ship functions
    ''' below.
    ''' </summary>
    Public Function Party_Ship_Add1_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T24 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Ship_Add1_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T25.
    ''' </summary>
    Public Function Party_Ship_Add2_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T25 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Ship_Add2_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T26.
    ''' </summary>
    Public Function Party_Ship_Add3_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T26 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Ship_Add3_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T27.
    ''' </summary>
    Public Function Party_Ship_Add4_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T27 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Ship_Add4_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T28. Party_TelNo_Master reads T14 for the same code.
    ''' </summary>
    Public Function Party_Ship_TelNo_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T28 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Ship_TelNo_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T29 and returns "" when the row or the value is absent.
    ''' </summary>
    Public Function Party_Ship_ContactPerson_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T29 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Ship_ContactPerson_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T3, the column after the one that Party_Add1_Master reads.
    ''' </summary>
    Public Function Party_Add2_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T3 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Add2_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T30 for the given code.
    ''' </summary>
    Public Function Party_Ship_Email_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T30 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Ship_Email_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T31.
    ''' </summary>
    Public Function Party_Ship_Skype_Id_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T31 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Ship_Skype_Id_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T32. Party_Website_Master reads T21.
    ''' </summary>
    Public Function Party_Ship_Website_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T32 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Ship_Website_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T33. Party_DrugLicense2_Master reads the next column, T34.
    ''' </summary>
    Public Function Party_DrugLicense1_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T33 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_DrugLicense1_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T34.
    ''' </summary>
    Public Function Party_DrugLicense2_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T34 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_DrugLicense2_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T35. None of these functions selects T36, so the bank lookups below start at
    ''' T37.
    ''' </summary>
    Public Function Party_Cheque_Name_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T35 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Cheque_Name_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T37. The result comes back as a string, so any characters the database stores
    ''' are kept as they are.
    ''' </summary>
    Public Function Party_Bank_Account_No_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T37 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Bank_Account_No_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T38 for the given code.
    ''' </summary>
    Public Function Party_Bank_Branch_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T38 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Bank_Branch_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
    ''' <summary>
    ''' Reads column T39, the highest column number any function in this class selects. Like every
    ''' lookup here, it leaves KP_DBFY_Rs open when it returns.
    ''' </summary>
    Public Function Party_Bank_IFSCCode_Master(ByVal TMPMASTCODE As Long) As String
        Dim RETSTR As String = ""
        Dim SELECTQRY As String = "select T39 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SELECTQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Bank_IFSCCode_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RETSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RETSTR
    End Function
End Class
