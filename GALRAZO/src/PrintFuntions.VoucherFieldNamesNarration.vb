' Resolves printable text for a voucher identified by its VCHCODE: the captions of optional fields
' 13 to 20, the value of any optional field, the narration lines and a bill reference number. Most
' functions first read the voucher's seriescode from tran1 and use it as the Mastercode into
' masteroptional, whose rows are keyed by that code and a slot number (srno). Every function
' reuses the shared KP_DBFY_Rs recordset on KP_DBFY_Conn, closing it if open and reopening it with
' its own query, so a caller still reading that recordset loses its rows once one of these runs,
' and it is left open afterwards. Each function starts from a single space and returns it
' unchanged when a lookup finds no row or a NULL.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the caption set up for optional slot 13 of the voucher's series, found in two steps:
    ''' VCHCODE to seriescode in tran1, then seriescode plus srno 13 to caption in masteroptional.
    ''' For example, VCHCODE 500 whose tran1 row has seriescode 7 reads the caption of the
    ''' masteroptional row with Mastercode 7 and srno 13.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name13(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RST As New ADODB.Recordset
        Dim SSQL As String
        Dim RETRUN_VALUE As String
        Dim JSSQL As String
        ' A client-side cursor lets RecordCount report the actual number of rows, which the > 0
        ' tests below depend on.
        RST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' The fallback is one space rather than an empty string, and callers receive it whenever a
        ' lookup comes back empty.
        RETRUN_VALUE = " "
        SSQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        ' State 1 is adStateOpen; ADO raises an error if Open is called on a recordset that is
        ' already open, so the shared one is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Arguments 1 and 3 are adOpenKeyset and adLockOptimistic; if several tran1 rows match,
        ' only the first row's seriescode is used.
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The seriescode is placed into the SQL text unquoted, so it has to be numeric for
            ' this query to parse.
            JSSQL = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = 13 "
            If RST.State = 1 Then RST.Close()
            RST.Open(JSSQL, KP_DBFY_Conn, 1, 3)
            If RST.RecordCount > 0 Then
                ' A NULL caption keeps the space fallback; any other value is converted to String
                ' on assignment.
                If Not IsDBNull(RST.Fields(0).Value) Then RETRUN_VALUE = RST.Fields(0).Value
            End If
            ' Only RST is closed here; KP_DBFY_Rs stays open on the tran1 row until the next
            ' function reuses it.
            RST.Close()
        End If
        Voucher_Optional_Field_Name13 = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Same two-step caption lookup as Voucher_Optional_Field_Name13, with slot 14 fixed in the
    ''' query.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name14(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RST As New ADODB.Recordset
        Dim SSQL As String
        Dim RETRUN_VALUE As String
        Dim JSSQL As String
        RST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RETRUN_VALUE = " "
        SSQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            JSSQL = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = 14 "
            If RST.State = 1 Then RST.Close()
            RST.Open(JSSQL, KP_DBFY_Conn, 1, 3)
            If RST.RecordCount > 0 Then
                If Not IsDBNull(RST.Fields(0).Value) Then RETRUN_VALUE = RST.Fields(0).Value
            End If
            RST.Close()
        End If
        Voucher_Optional_Field_Name14 = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Same caption lookup, with slot 15 fixed in the query.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name15(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RST As New ADODB.Recordset
        Dim SSQL As String
        Dim RETRUN_VALUE As String
        Dim JSSQL As String
        RST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RETRUN_VALUE = " "
        SSQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            JSSQL = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = 15 "
            If RST.State = 1 Then RST.Close()
            RST.Open(JSSQL, KP_DBFY_Conn, 1, 3)
            If RST.RecordCount > 0 Then
                If Not IsDBNull(RST.Fields(0).Value) Then RETRUN_VALUE = RST.Fields(0).Value
            End If
            RST.Close()
        End If
        Voucher_Optional_Field_Name15 = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Same caption lookup, with slot 16 fixed in the query.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name16(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RST As New ADODB.Recordset
        Dim SSQL As String
        Dim RETRUN_VALUE As String
        Dim JSSQL As String
        RST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RETRUN_VALUE = " "
        SSQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            JSSQL = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = 16 "
            If RST.State = 1 Then RST.Close()
            RST.Open(JSSQL, KP_DBFY_Conn, 1, 3)
            If RST.RecordCount > 0 Then
                If Not IsDBNull(RST.Fields(0).Value) Then RETRUN_VALUE = RST.Fields(0).Value
            End If
            RST.Close()
        End If
        Voucher_Optional_Field_Name16 = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Same caption lookup, with slot 17 fixed in the query.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name17(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RST As New ADODB.Recordset
        Dim SSQL As String
        Dim RETRUN_VALUE As String
        Dim JSSQL As String
        RST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RETRUN_VALUE = " "
        SSQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            JSSQL = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = 17 "
            If RST.State = 1 Then RST.Close()
            RST.Open(JSSQL, KP_DBFY_Conn, 1, 3)
            If RST.RecordCount > 0 Then
                If Not IsDBNull(RST.Fields(0).Value) Then RETRUN_VALUE = RST.Fields(0).Value
            End If
            RST.Close()
        End If
        Voucher_Optional_Field_Name17 = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Same caption lookup, with slot 18 fixed in the query.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name18(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RST As New ADODB.Recordset
        Dim SSQL As String
        Dim RETRUN_VALUE As String
        Dim JSSQL As String
        RST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RETRUN_VALUE = " "
        SSQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            JSSQL = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = 18 "
            If RST.State = 1 Then RST.Close()
            RST.Open(JSSQL, KP_DBFY_Conn, 1, 3)
            If RST.RecordCount > 0 Then
                If Not IsDBNull(RST.Fields(0).Value) Then RETRUN_VALUE = RST.Fields(0).Value
            End If
            RST.Close()
        End If
        Voucher_Optional_Field_Name18 = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Same caption lookup, with slot 19 fixed in the query.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name19(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RST As New ADODB.Recordset
        Dim SSQL As String
        Dim RETRUN_VALUE As String
        Dim JSSQL As String
        RST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RETRUN_VALUE = " "
        SSQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            JSSQL = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = 19 "
            If RST.State = 1 Then RST.Close()
            RST.Open(JSSQL, KP_DBFY_Conn, 1, 3)
            If RST.RecordCount > 0 Then
                If Not IsDBNull(RST.Fields(0).Value) Then RETRUN_VALUE = RST.Fields(0).Value
            End If
            RST.Close()
        End If
        Voucher_Optional_Field_Name19 = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Same caption lookup, with slot 20 fixed in the query.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name20(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RST As New ADODB.Recordset
        Dim SSQL As String
        Dim RETRUN_VALUE As String
        Dim JSSQL As String
        RST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RETRUN_VALUE = " "
        SSQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            JSSQL = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = 20 "
            If RST.State = 1 Then RST.Close()
            RST.Open(JSSQL, KP_DBFY_Conn, 1, 3)
            If RST.RecordCount > 0 Then
                If Not IsDBNull(RST.Fields(0).Value) Then RETRUN_VALUE = RST.Fields(0).Value
            End If
            RST.Close()
        End If
        Voucher_Optional_Field_Name20 = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Returns the stored value of optional field TMPSRNO for the voucher, choosing how to read it
    ''' from that slot's maintaindata flag in masteroptional, which is reached through the voucher's
    ''' seriescode as in the caption functions. A flag of -1 means the VCHOTHERINFO column holds a
    ''' master code, which is turned into the master1 name; a flag of 0 means the column's value is
    ''' returned directly; any other flag, or a missing row, returns the single-space fallback.
    ''' </summary>
    Public Function Vch_Opt_Field(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RST As New ADODB.Recordset
        ' TMPRST holds the second-stage query so that RST keeps the maintaindata row while its
        ' flag is tested.
        Dim TMPRST As New ADODB.Recordset
        Dim SSQL, JSSQL, IISQL, IIIISQL As String
        Dim RETRUN_VALUE As String
        RST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        TMPRST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RETRUN_VALUE = " "
        SSQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            JSSQL = "SELECT maintaindata FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno =  " & TMPSRNO & " "
            If RST.State = 1 Then RST.Close()
            RST.Open(JSSQL, KP_DBFY_Conn, 1, 3)
            If RST.RecordCount > 0 Then
                ' -1 is the VB and Access value of True.
                If RST.Fields(0).Value = -1 Then
                    ' The column name is built from the slot number, so TMPSRNO 4 reads
                    ' VCHOTHERINFO.OP4, and the code found there is matched against master1 to get
                    ' the name. If the voucher has no VCHOTHERINFO row or the code matches no
                    ' master, no row comes back and the fallback stays.
                    IISQL = "select name from master1 where code = (SELECT OP" & TMPSRNO & " FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ") "
                    If TMPRST.State = 1 Then TMPRST.Close()
                    TMPRST.Open(IISQL, KP_DBFY_Conn, 1, 3)
                    If TMPRST.RecordCount > 0 Then
                        RETRUN_VALUE = TMPRST.Fields(0).Value
                    End If
                Else
                    If RST.RecordCount > 0 Then
                        ' A flag of 0 takes the raw OP column value with no master lookup.
                        If RST.Fields(0).Value = 0 Then
                            IIIISQL = "SELECT OP" & TMPSRNO & " FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & " "
                            If TMPRST.State = 1 Then TMPRST.Close()
                            TMPRST.Open(IIIISQL, KP_DBFY_Conn, 1, 3)
                            If TMPRST.RecordCount > 0 Then
                                ' A NULL in the OP column keeps the space fallback.
                                If Not IsDBNull(TMPRST.Fields(0).Value) Then RETRUN_VALUE = TMPRST.Fields(0).Value
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Both local recordsets are closed on every path; the State test covers paths where an
        ' earlier check failed and they were never opened.
        If RST.State = 1 Then RST.Close()
        If TMPRST.State = 1 Then TMPRST.Close()
        Vch_Opt_Field = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Same flag-driven lookup as Vch_Opt_Field and the same result for every input, except that it
    ''' does not test RecordCount a second time inside the non -1 branch.
    ''' </summary>
    Public Function Voucher_Optional_Field(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RST As New ADODB.Recordset
        Dim TMPRST As New ADODB.Recordset
        Dim SSQL, JSSQL, IISQL, IIIISQL As String
        Dim RETRUN_VALUE As String
        RST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        TMPRST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RETRUN_VALUE = " "
        SSQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            JSSQL = "SELECT maintaindata FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno =  " & TMPSRNO & " "
            If RST.State = 1 Then RST.Close()
            RST.Open(JSSQL, KP_DBFY_Conn, 1, 3)
            If RST.RecordCount > 0 Then
                If RST.Fields(0).Value = -1 Then
                    IISQL = "select name from master1 where code = (SELECT OP" & TMPSRNO & " FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ") "
                    If TMPRST.State = 1 Then TMPRST.Close()
                    TMPRST.Open(IISQL, KP_DBFY_Conn, 1, 3)
                    If TMPRST.RecordCount > 0 Then
                        RETRUN_VALUE = TMPRST.Fields(0).Value
                    End If
                Else
                    If RST.Fields(0).Value = 0 Then
                        IIIISQL = "SELECT OP" & TMPSRNO & " FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & " "
                        If TMPRST.State = 1 Then TMPRST.Close()
                        TMPRST.Open(IIIISQL, KP_DBFY_Conn, 1, 3)
                        If TMPRST.RecordCount > 0 Then
                            If Not IsDBNull(TMPRST.Fields(0).Value) Then RETRUN_VALUE = TMPRST.Fields(0).Value
                        End If
                    End If
                End If
            End If
        End If
        If RST.State = 1 Then RST.Close()
        If TMPRST.State = 1 Then TMPRST.Close()
        Voucher_Optional_Field = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Returns the voucher's two narration columns from tran1 joined end to end as one string, with
    ''' the joining done in the query itself.
    ''' </summary>
    Public Function Narration(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RETRUN_VALUE, SSQL As String
        RETRUN_VALUE = " "
        ' & is concatenation in this SQL, and the '' between the columns adds no separator, so
        ' Narration1 'Paid' and Narration2 'cash' give 'Paidcash'.
        SSQL = "SELECT Narration1 & '' & Narration2 FROM Tran1 WHERE VCHCODE=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only a NULL from the joined expression keeps the space fallback.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RETRUN_VALUE = KP_DBFY_Rs.Fields(0).Value
        End If
        Narration = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Returns only the first narration column of the voucher, or a space when the row or value is
    ''' missing.
    ''' </summary>
    Public Function Narration1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RETRUN_VALUE, SSQL As String
        RETRUN_VALUE = " "
        SSQL = "SELECT Narration1 FROM Tran1 WHERE VCHCODE=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RETRUN_VALUE = KP_DBFY_Rs.Fields(0).Value
        End If
        Narration1 = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Returns only the second narration column of the voucher, or a space when the row or value is
    ''' missing.
    ''' </summary>
    Public Function Narration2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RETRUN_VALUE, SSQL As String
        RETRUN_VALUE = " "
        SSQL = "SELECT Narration2 FROM Tran1 WHERE VCHCODE=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RETRUN_VALUE = KP_DBFY_Rs.Fields(0).Value
        End If
        Narration2 = RETRUN_VALUE
    End Function
    ''' <summary>
    ''' Unlike the other functions, TMPSRNO here selects the row: REFNO comes from the MASTEROPENING
    ''' row that matches both the voucher code and that serial number, and if several rows match,
    ''' the first one returned is used.
    ''' </summary>
    Public Function Bill_Refernces(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RETRUN_VALUE, SSQL As String
        RETRUN_VALUE = " "
        ' Both keys are Long values, so they are placed into the SQL unquoted.
        SSQL = "SELECT REFNO FROM MASTEROPENING WHERE VCHCODE=" & TMPVCHCODE & " AND SRNO=" & TMPSRNO & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, 1, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RETRUN_VALUE = KP_DBFY_Rs.Fields(0).Value
        End If
        Bill_Refernces = RETRUN_VALUE
    End Function
End Class
