' Supplies single text values for printed documents: company details, currency settings and a
' licence field, each read fresh from the database on every call. Every lookup method follows one
' pattern. It closes the shared recordset GlobalConntion.KP_DBFY_Rs if it is open, opens it on a
' one-column query, and returns the first row's first field. It returns an empty string when there
' are no rows or that field is DBNull. Most queries read COMPANYINFO over KP_DB_Conn, while the
' voucher-based currency lookups and the licence lookup use KP_DBFY_Conn. All methods reuse the
' one recordset and leave it open, so each call discards whatever the previous call, or any other
' user of that recordset, had loaded. The TMPVCHCODE and TMPSRNO parameters are ignored except by
' the two voucher-based currency lookups.
Imports ADODB
Imports System.Data.SqlClient
Imports GALRAZO.GlobalConstant


Partial Public Class PrintFuntions
#Region "No of Print"

    Public Function NewCreate_SrNo(Optional ByVal GridSrNo As Long = 0, Optional ByVal ItemSrno As Long = 0) As Long


    End Function
    ''' <summary>
    ''' Copies the given value into the shared GlobalConstant.PageNo, so any code reading that
    ''' global afterwards sees it; the value is stored as passed with no checks, and the function
    ''' itself returns Nothing.
    ''' </summary>
    Function setpageNo(ByVal temptageno As Object)
        GlobalConstant.PageNo = temptageno
    End Function


#End Region

#Region "Selection of No of copy print Printing Document Name"

#End Region


#Region "Company Details "

    ''' <summary>
    ''' Returns COMPANYINFO.NAME from the first row the query yields; the two parameters play no
    ''' part in the query, so every caller gets the same value.
    ''' </summary>
    Public Function Company_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' The function name doubles as the return variable, so this empty string is what callers
        ' get whenever the checks below do not assign a value.
        Company_Name = ""
        Dim Str As String
        Str = "SELECT NAME FROM COMPANYINFO"
        ' State 1 is adStateOpen. ADO refuses to open a recordset that is already open, and this
        ' recordset is shared with every other lookup here, so it may still hold the previous
        ' call's rows.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        ' A keyset cursor is used so RecordCount below holds the real row count; a forward-only
        ' cursor reports -1 and the test would skip every row. After opening, the cursor sits on
        ' the first row, so Fields(0) reads that row only.
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        ' Zero rows leaves the empty string. If COMPANYINFO holds several rows, only the first
        ' returned is used, and without ORDER BY which row comes first is up to the database.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' DBNull cannot be converted to String, so this check turns a null NAME into the empty
            ' string instead of a conversion error.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Name = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Same lookup as Company_Name but returns the PRINTNAME column; a null or missing value again
    ''' gives the empty string.
    ''' </summary>
    Public Function Company_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Print_Name = ""
        Dim Str As String
        Str = "SELECT  PRINTNAME FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Print_Name = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the SHORTNAME column of the first COMPANYINFO row, or an empty string when the table
    ''' is empty or the column is DBNull.
    ''' </summary>
    Public Function Company_Short_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Short_Name = ""
        Dim Str As String
        Str = "SELECT  SHORTNAME FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Short_Name = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the COUNTRY column as stored, with no formatting or lookup into any other table.
    ''' </summary>
    Public Function Company_Country(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Country = ""
        Dim Str As String
        Str = "SELECT COUNTRY FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Country = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the STATE column as stored; the value is not checked against any list of states.
    ''' </summary>
    Public Function Company_State(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_State = ""
        Dim Str As String
        Str = "SELECT STATE FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_State = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns ADD1 alone; Company_Add_2Line_Line1 returns the same column joined with ADD2.
    ''' </summary>
    Public Function Company_Add_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Add_Line1 = ""
        Dim Str As String
        Str = "SELECT ADD1 FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Add_Line1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns ADD2 alone, following the same empty-on-null rule as the other single-column
    ''' lookups.
    ''' </summary>
    Public Function Company_Add_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Add_Line2 = ""
        Dim Str As String
        Str = "SELECT ADD2 FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Add_Line2 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Joins ADD1 and ADD2 with one space. For example, ADD1 "12 Main Road" and ADD2 "Sector 5"
    ''' give "12 Main Road Sector 5". Only ADD1 is tested for DBNull, so a null ADD1 returns the
    ''' empty string even when ADD2 has text.
    ''' </summary>
    Public Function Company_Add_2Line_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Add_2Line_Line1 = ""
        Dim Str As String
        Str = "SELECT ADD1,ADD2 FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Add_2Line_Line1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value & " " & GlobalConntion.KP_DBFY_Rs.Fields(1).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Same joining for ADD3 and ADD4, so this method and the previous one spread all four address
    ''' columns over two printed lines; only ADD3 is checked for DBNull.
    ''' </summary>
    Public Function Company_Add_2Line_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Add_2Line_Line2 = ""
        Dim Str As String
        Str = "SELECT ADD3,ADD4 FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Add_2Line_Line2 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value & " " & GlobalConntion.KP_DBFY_Rs.Fields(1).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns ADD3 alone; use Company_Add_2Line_Line2 when ADD3 and ADD4 are wanted on one line.
    ''' </summary>
    Public Function Company_Add_Line3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Add_Line3 = ""
        Dim Str As String
        Str = "SELECT ADD3 FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Add_Line3 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns ADD4 alone, with the empty string for a missing row or a null column.
    ''' </summary>
    Public Function Company_Add_Line4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Add_Line4 = ""
        Dim Str As String
        Str = "SELECT ADD4 FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Add_Line4 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the PAN column as stored; a non-string column value is converted to its String form
    ''' by the implicit assignment to the return variable.
    ''' </summary>
    Public Function Company_PAN(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_PAN = ""
        Dim Str As String
        Str = "SELECT PAN FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_PAN = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the CIN column of the first COMPANYINFO row, or the empty string when absent.
    ''' </summary>
    Public Function Company_CIN(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_CIN = ""
        Dim Str As String
        Str = "SELECT CIN FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_CIN = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads the TELNO column of COMPANYINFO and returns it unformatted.
    ''' </summary>
    Public Function Company_Mobile_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Mobile_Number = ""
        Dim Str As String
        Str = "SELECT TELNO FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Mobile_Number = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads the FAX column, whereas Company_Mobile_Number reads TELNO; pick the method by the
    ''' column actually wanted on the print.
    ''' </summary>
    Public Function Company_Tel_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Tel_Number = ""
        Dim Str As String
        Str = "SELECT FAX FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Tel_Number = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the EMAIL column as stored, with no validation of its format.
    ''' </summary>
    Public Function Company_Email(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Email = ""
        Dim Str As String
        Str = "SELECT EMAIL FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Email = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the GSTIN column; an empty result means either no COMPANYINFO row or a null GSTIN,
    ''' and callers cannot tell which.
    ''' </summary>
    Public Function Company_GST_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_GST_Number = ""
        Dim Str As String
        Str = "SELECT GSTIN FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_GST_Number = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the TANNO column of the first COMPANYINFO row, or the empty string.
    ''' </summary>
    Public Function Company_TAN_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_TAN_Number = ""
        Dim Str As String
        Str = "SELECT TANNO FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_TAN_Number = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the TDSCIRCLE column; like the other lookups it reopens the shared recordset, so it
    ''' must not be called while another routine is still reading KP_DBFY_Rs.
    ''' </summary>
    Public Function Company_TDS_Circle(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_TDS_Circle = ""
        Dim Str As String
        Str = "SELECT TDSCIRCLE FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_TDS_Circle = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the TypeDealer column as stored, without mapping the value to any description.
    ''' </summary>
    Public Function Company_Type_of_Dealer(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Type_of_Dealer = ""
        Dim Str As String
        Str = "SELECT TypeDealer FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Type_of_Dealer = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the PayCategory column as stored, with the empty string for no row or a null value.
    ''' </summary>
    Public Function Company_Payer_Catogery(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Payer_Catogery = ""
        Dim Str As String
        Str = "SELECT PayCategory FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Payer_Catogery = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
#End Region

#Region "Currency Symbol"

    ''' <summary>
    ''' Company-wide currency symbol from COMPANYINFO.CurrSymbol; unlike Currency_Symbol below, it
    ''' ignores the voucher code and gives the same value for every document.
    ''' </summary>
    Public Function Company_Currency_Symbol(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Currency_Symbol = ""
        Dim Str As String
        Str = "SELECT CurrSymbol FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Currency_Symbol = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the CurrString column of COMPANYINFO, independent of any voucher.
    ''' </summary>
    Public Function Company_Currency_String(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Currency_String = ""
        Dim Str As String
        Str = "SELECT CurrString FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Currency_String = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Finds the currency linked to one voucher. The inner query takes v23 from the tran1 rows
    ''' whose vchcode equals TMPVCHCODE, and the outer query returns the name of the master1 rows
    ''' whose code is among those values. It runs on KP_DBFY_Conn rather than KP_DB_Conn.
    ''' </summary>
    Public Function Currency_Symbol(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Currency_Symbol = ""
        Dim Str As String
        ' TMPVCHCODE is a Long, so concatenation inserts only its digits, plus a sign if negative;
        ' for example, 105 produces the filter vchcode=105. No matching voucher or master row
        ' leaves the empty string, and several matches return whichever row comes first.
        Str = "SELECT name from master1 where code in (select v23 from tran1 where vchcode=" & TMPVCHCODE & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Currency_Symbol = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Same voucher-to-master1 path as Currency_Symbol, but returns the printname column of the
    ''' matched row; TMPSRNO is ignored, so all lines of a voucher get one value.
    ''' </summary>
    Public Function Currency_String(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Currency_String = ""
        Dim Str As String
        Str = "SELECT printname from master1 where code in (select v23 from tran1 where vchcode=" & TMPVCHCODE & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Currency_String = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the CurrSubString column of COMPANYINFO, independent of any voucher.
    ''' </summary>
    Public Function Company_Currency_Sub_String(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Currency_Sub_String = ""
        Dim Str As String
        Str = "SELECT CurrSubString FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Currency_Sub_String = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the CurrFont column as stored text; applying it as a font is left to the caller.
    ''' </summary>
    Public Function Company_Currency_Font(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Currency_Font = ""
        Dim Str As String
        Str = "SELECT CurrFont FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Currency_Font = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the CurrChar column of COMPANYINFO as a String, or the empty string when it is
    ''' missing.
    ''' </summary>
    Public Function Company_Currency_Char(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_Currency_Char = ""
        Dim Str As String
        Str = "SELECT CurrChar FROM COMPANYINFO"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_Currency_Char = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
#End Region

#Region "Licence Details"

    ''' <summary>
    ''' Reads column T4 from the first CONFIG row matching MASTERCODE=1 AND MASTERTYPE=1, over
    ''' KP_DBFY_Conn like the voucher currency lookups. The parameters are unused, and a missing row
    ''' or null T4 gives the empty string.
    ''' </summary>
    Public Function Company_DL_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Company_DL_Number = ""
        Dim Str As String
        Str = "SELECT T4 FROM CONFIG WHERE MASTERCODE=1 AND MASTERTYPE=1"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Str, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic, 0)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Company_DL_Number = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

#End Region

End Class
