' Supplies text values for a printed voucher, one function per value, each taking a voucher code
' and a serial number and returning a string. Most functions build a SQL query from the voucher
' code, open the shared recordset KP_DBFY_Rs on KP_DBFY_Conn or KP_DB_Conn, and return the first
' field of the first row. When no row or a NULL comes back, they return a preset default instead.
' Every lookup closes and reopens that one recordset, so each result must be read before the next
' function is called, and overlapping calls would close each other's results. The remaining
' functions format the current clock or build fixed header markup chosen by the serial number.
Imports GALRAZO.MAIN_GLOBAL_FUNCTION
Imports GALRAZO.GlobalDeclaration
Imports GALRAZO.Open_Connection
Imports GALRAZO.GlobalConntion

Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the time part of the voucher's entry timestamp from the checklist table; TMPSRNO
    ''' plays no part in the query. If no row matches or entrydate is NULL, the result is an empty
    ''' string.
    ''' </summary>
    Function Voucher_Creation_Time(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = ""

        ' The filter method=1 and type=2 is the same one Voucher_Creation_Date uses, so the date
        ' and the time are cut from the same checklist row.
        SQL = "SELECT entrydate AS ExtractString" _
            & " from checklist where method=1 and type=2 and vchcode=" & TMPVCHCODE & ""
        ' State = 1 means the shared recordset is still open from an earlier lookup, so it is
        ' closed before being reopened. Every query function in this class repeats this step
        ' before its Open.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        ' Only the first row is read; if several checklist rows match, the others are ignored.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = Trim(KP_DBFY_Rs.Fields(0).Value)
                ' Mid is 1-based, so this keeps characters 12 through 22 of the trimmed text and
                ' skips character 11, which lies just past the 10-character slice that
                ' Voucher_Creation_Date keeps. A 22-character value yields its last 11 characters.
                ' A shorter value yields only what is there, and a value of 11 characters or fewer
                ' yields an empty string.
                TMPSTR = Mid(TMPSTR, 12, 11)
            End If
        End If
        Voucher_Creation_Time = TMPSTR
    End Function
    Function Voucher_Printing_Time(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR = " "
        ' hh gives a 12-hour clock, and tt adds the culture's AM/PM designator, so 2:05:09
        ' in the afternoon prints as "02:05:09 PM". This is the clock at print time, not the
        ' stored entry time.
        TMPSTR = Format(Now, "hh:mm:ss tt")
        Voucher_Printing_Time = TMPSTR
    End Function
    ''' <summary>
    ''' Mirrors Voucher_Creation_Time on the same checklist row but keeps the leading part. Unlike
    ''' the time function it starts from a single space, so a missing row or a NULL entrydate yields
    ''' " " rather than an empty string.
    ''' </summary>
    Function Voucher_Creation_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "SELECT entrydate AS ExtractString" _
            & " from checklist where method=1 and type=2 and vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = Trim(KP_DBFY_Rs.Fields(0).Value)
                ' Characters 1 through 10 of the trimmed text; a value shorter than 10 characters
                ' is returned whole.
                TMPSTR = Mid(TMPSTR, 1, 10)
            End If
        End If
        Voucher_Creation_Date = TMPSTR
    End Function
    Function Voucher_Printing_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR = " "
        ' dd-MM-yyyy always yields 10 characters: a two-digit day, a two-digit month and a
        ' four-digit year, separated by hyphens. It reflects the clock at print time, not the
        ' stored entry date.
        TMPSTR = Format(Now, "dd-MM-yyyy")
        Voucher_Printing_Date = TMPSTR
    End Function
    Function Vch_Notes(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        Vch_Notes = "PENDING******"

    End Function
    ''' <summary>
    ''' Looks up the approver on the voucher's TRAN1 row. The column name contains a space, so it
    ''' must stay bracketed in the SQL. Returns a single space when no row matches or the column is
    ''' NULL.
    ''' </summary>
    Function Vch_Approved_By(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "SELECT [APPROVED BY] FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Vch_Approved_By = TMPSTR

    End Function
    ''' <summary>
    ''' Same pattern as Vch_Approved_By, reading the [AUDIT BY] column of the first TRAN1 row for
    ''' the voucher.
    ''' </summary>
    Function Vch_Audited_By(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "SELECT [AUDIT BY] FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Vch_Audited_By = TMPSTR

    End Function
    ''' <summary>
    ''' Returns the CURRENCY column of the voucher's first TRAN1 row as text, or a single space if
    ''' it is absent. Tran_Currency below runs the identical query, so both names print the same
    ''' value only while the two queries stay matched.
    ''' </summary>
    Function Transaction_Currency(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "SELECT [CURRENCY] FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Transaction_Currency = TMPSTR

    End Function
    Function Tran_Currency(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "SELECT [CURRENCY] FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Tran_Currency = TMPSTR
    End Function
    ''' <summary>
    ''' Reads CURRENCYFACT from the same TRAN1 row. The value becomes a string on assignment, so if
    ''' the column is numeric its printed form follows the current culture's number formatting.
    ''' </summary>
    Function Transaction_Currency_Con_Factor(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "SELECT [CURRENCYFACT] FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Transaction_Currency_Con_Factor = TMPSTR
    End Function
    ''' <summary>
    ''' Reads the company-wide currency symbol rather than anything tied to the voucher. Both
    ''' parameters are ignored, and because the query has no filter only the first COMPANYINFO row
    ''' counts. An empty string is returned when the table is empty or the value is NULL.
    ''' </summary>
    Function Transaction_Currency_Symbol(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = ""

        SQL = "SELECT CurrSymbol FROM COMPANYINFO"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Opens the shared recordset on KP_DB_Conn rather than KP_DBFY_Conn, with a fifth
        ' argument. Every COMPANYINFO lookup in this class uses this connection, while the voucher
        ' lookups use KP_DBFY_Conn.
        KP_DBFY_Rs.Open(SQL, KP_DB_Conn, 2, 3, 0)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Transaction_Currency_Symbol = TMPSTR
    End Function
    ''' <summary>
    ''' Runs the same COMPANYINFO query as Transaction_Currency_Symbol, so the two names return the
    ''' same symbol for the same data.
    ''' </summary>
    Function Tran_Currency_Symbol(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = ""

        SQL = "SELECT CurrSymbol FROM COMPANYINFO"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DB_Conn, 2, 3, 0)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Tran_Currency_Symbol = TMPSTR
    End Function
    ''' <summary>
    ''' A third copy of the CurrSymbol lookup, with the same first-row rule and the same
    ''' empty-string default.
    ''' </summary>
    Function Tran_Cur_Conv_Symbol(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = ""

        SQL = "SELECT CurrSymbol FROM COMPANYINFO"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DB_Conn, 2, 3, 0)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Tran_Cur_Conv_Symbol = TMPSTR
    End Function
    ''' <summary>
    ''' Returns the Currstring column of the first COMPANYINFO row; Tran_Currency_String below is an
    ''' identical lookup under another name.
    ''' </summary>
    Function Tran_Cur_Conv_String(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = ""

        SQL = "SELECT Currstring FROM COMPANYINFO"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DB_Conn, 2, 3, 0)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Tran_Cur_Conv_String = TMPSTR
    End Function
    Function Tran_Currency_String(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = ""

        SQL = "SELECT Currstring FROM COMPANYINFO"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DB_Conn, 2, 3, 0)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Tran_Currency_String = TMPSTR
    End Function
    ''' <summary>
    ''' Returns Currsubstring from the first COMPANYINFO row, with Tran_Currency_Sub_String as its
    ''' duplicate. Like the other company-level lookups, it yields an empty string when nothing is
    ''' found.
    ''' </summary>
    Function Tran_Cur_Conv_Sub_String(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = ""

        SQL = "SELECT Currsubstring FROM COMPANYINFO"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DB_Conn, 2, 3, 0)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Tran_Cur_Conv_Sub_String = TMPSTR
    End Function
    Function Tran_Currency_Sub_String(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = ""

        SQL = "SELECT Currsubstring FROM COMPANYINFO"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DB_Conn, 2, 3, 0)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Tran_Currency_Sub_String = TMPSTR
    End Function
    ''' <summary>
    ''' Returns the highest srno among the voucher's trantype 1 rows, passed through
    ''' KPCurrencyFormat with 2. Serial numbers 1, 2, 3 give 3, but a gap such as 1, 2, 5 gives 5
    ''' rather than the row count of 3. A voucher with no such rows returns a single space.
    ''' </summary>
    Function Total_No_of_Items(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "select top 1 srno from tran2 where vchcode= " & TMPVCHCODE & "  and trantype=1 order by  srno desc"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Total_No_of_Items = TMPSTR

    End Function
    ''' <summary>
    ''' Counts distinct mastercode1 values among the voucher's trantype 1 rows: the inner query
    ''' groups them and the outer count tallies the groups. Lines with mastercode1 values 10, 10 and
    ''' 12 give 2. A NULL mastercode1 forms its own group, but count(mastercode1) skips it. The
    ''' count also goes through KPCurrencyFormat with 2.
    ''' </summary>
    Function Total_No_of_Items_Unique(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "select count(mastercode1) from ( select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and trantype=1 group by mastercode1)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Total_No_of_Items_Unique = TMPSTR

    End Function
    ''' <summary>
    ''' Identical query and formatting to Total_No_of_Items_Unique, so the two names return the same
    ''' text.
    ''' </summary>
    Function Total_No_of_Unique_Items(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "select count(mastercode1) from ( select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and trantype=1 group by mastercode1)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Total_No_of_Unique_Items = TMPSTR

    End Function
    ''' <summary>
    ''' Names the unit shared by the voucher's lines up to and including serial TMPSRNO. Grouping by
    ''' v4 gives one row per distinct unit code, and the correlated subquery fetches that code's
    ''' name from master1.
    ''' </summary>
    Function Unit_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "select (select name from master1 where code = tran2.v4),v4 from tran2" _
            & " where vchcode=" & TMPVCHCODE & " and srno<=" & TMPSRNO & " and trantype=1" _
            & " group by v4"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount = 1 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        Else
            ' This function's fallback is lowercase "unit"; every other unit function here uses
            ' "Unit".
            TMPSTR = "unit"
        End If
        Unit_Total = TMPSTR

    End Function

    ''' <summary>
    ''' Same single-unit test as Unit_Total, but on column v7 and over all of the voucher's trantype
    ''' 1 lines, since the query has no srno bound and TMPSRNO is ignored.
    ''' </summary>
    Function Unit_Total_Alt(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "select (select name from master1 where code = tran2.v7),v7" _
            & " from tran2" _
            & " where vchcode=" & TMPVCHCODE & "  and trantype=1" _
            & " group by v7"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount = 1 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        Else
            TMPSTR = "Unit"
        End If
        Unit_Total_Alt = TMPSTR

    End Function
    ''' <summary>
    ''' Same single-unit test on column v10 across the whole voucher, with no srno bound.
    ''' </summary>
    Function Unit_Total_Sub(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "select (select name from master1 where code = tran2.v10),v10" _
            & " from tran2 where vchcode=" & TMPVCHCODE & " and trantype=1" _
            & " group by v10"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount = 1 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        Else
            TMPSTR = "Unit"
        End If
        Unit_Total_Sub = TMPSTR

    End Function
    ''' <summary>
    ''' Whole-voucher form of the v4 test: the same grouping and name lookup as Unit_Total without
    ''' the srno bound, returning the capitalised fallback.
    ''' </summary>
    Function Unit_Total_Main(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "select (select name from master1 where code = tran2.v4),v4" _
            & " from tran2 where vchcode=" & TMPVCHCODE & " and trantype=1" _
            & " group by v4"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount = 1 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        Else
            TMPSTR = "Unit"
        End If
        Unit_Total_Main = TMPSTR

    End Function
    ''' <summary>
    ''' Running form on v7: only lines with srno up to TMPSRNO are grouped. The result therefore
    ''' turns from a unit name into "Unit" partway down the voucher once a line with a different v7
    ''' is reached.
    ''' </summary>
    Function Alt_Unit_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = " "
        Dim msg As String = "", SQL As String = ""

        SQL = "select (select name from master1 where code = tran2.v7),v7" _
            & " from tran2 where vchcode=" & TMPVCHCODE & " and srno<=" & TMPSRNO & "  and trantype=1" _
            & " group by v7"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount = 1 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        Else
            TMPSTR = "Unit"
        End If
        Alt_Unit_Total = TMPSTR

    End Function
    ''' <summary>
    ''' Running form on v10, bounded by srno in the same way as Alt_Unit_Total.
    ''' </summary>
    Function Sub_Unit_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String = "", SQL As String = ""
        Dim TMPSTR As String = " "

        SQL = "select (select name from master1 where code = tran2.v10),v10" _
            & " from tran2 where vchcode=" & TMPVCHCODE & " and srno<=" & TMPSRNO & " and trantype=1" _
            & " group by v10"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount = 1 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        Else
            TMPSTR = "Unit"
        End If
        Sub_Unit_Total = TMPSTR

    End Function
    ''' <summary>
    ''' Running form on v4. It builds the same query as Unit_Total and differs only in returning the
    ''' capitalised fallback.
    ''' </summary>
    Function Main_Unit_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim msg As String
        Dim TMPSTR As String = " "
        Dim SQL As String

        SQL = "select (select name from master1 where code = tran2.v4),v4" _
            & " from tran2 where vchcode=" & TMPVCHCODE & " and srno<=" & TMPSRNO & "  and trantype=1" _
            & " group by v4"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)

        msg = ""
        If KP_DBFY_Rs.RecordCount = 1 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        Else
            TMPSTR = "Unit"
        End If
        Main_Unit_Total = TMPSTR

    End Function
    Function Stock_Updation_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""
        Stock_Updation_Date = "PENDING******"
    End Function
    ''' <summary>
    ''' Returns header markup for the tax summary table, with TMPSRNO choosing the layout rather
    ''' than naming a line. A value of 1 gives separate CGST and SGST columns, 2 gives a single IGST
    ''' column, and any other value returns an empty string. The voucher code is not used.
    ''' </summary>
    Function Tax_Summary_Header(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        If TMPSRNO = 1 Then
            ' Column order is Tax Rate, Taxable Amt., CGST, SGST, Total Tax. Layout 2 swaps CGST
            ' and SGST for IGST and keeps the rest. Both layouts start with {BOLD_OFF} and end
            ' with the same {HLINE,...} token followed by a trailing space.
            TMPSTR = "{BOLD_OFF}{TEXT,Tax Rate,9,L}" _
                & "{TEXT,Taxable Amt.,10,R}" _
                & "{TEXT,CGST,10,R}" _
                & "{TEXT,SGST,10,R}" _
                & "{TEXT,Total Tax,10,R}" _
                & "{HLINE,10,310} "
        ElseIf TMPSRNO = 2 Then
            TMPSTR = "{BOLD_OFF}{TEXT,Tax Rate,9,L}" _
                & "{TEXT,Taxable Amt.,10,R}" _
                & "{TEXT,IGST,10,R}" _
                & "{TEXT,Total Tax,10,R}" _
                & "{HLINE,10,310} "
        End If
        Tax_Summary_Header = TMPSTR

    End Function
    ''' <summary>
    ''' Same two layouts as Tax_Summary_Header with a left-aligned HSN Code column added before Tax
    ''' Rate. TMPSRNO values other than 1 and 2 again return an empty string.
    ''' </summary>
    Function Tax_Summary_Header_With_HSN(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        If TMPSRNO = 1 Then
            TMPSTR = "{BOLD_OFF}{TEXT,HSN Code,15,L}" _
                & "{TEXT,Tax Rate,9,L}" _
                & "{TEXT,Taxable Amt.,10,R}" _
                & "{TEXT,CGST,10,R}" _
                & "{TEXT,SGST,10,R}" _
                & "{TEXT,Total Tax,10,R}" _
                & "{HLINE,10,310} "
        ElseIf TMPSRNO = 2 Then
            TMPSTR = "{BOLD_OFF}{TEXT,HSN Code,15,L}" _
                & "{TEXT,Tax Rate,9,L}" _
                & "{TEXT,Taxable Amt.,10,R}" _
                & "{TEXT,IGST,10,R}" _
                & "{TEXT,Total Tax,10,R}" _
                & "{HLINE,10,310} "
        End If
        Tax_Summary_Header_With_HSN = TMPSTR

    End Function
End Class
