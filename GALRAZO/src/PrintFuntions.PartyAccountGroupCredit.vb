' Looks up text for a printed voucher by following a voucher code to master records and reading
' one column. Party functions follow TRAN1.V1 for the voucher into MASTER1. Account functions
' follow TRAN2.mastercode1 for the row with trantype 0 and the given srno. Group and city
' functions take one more hop, through PARENTGRP or V18, to another MASTER1 row. Every function
' shares the KP_DBFY_Rs recordset and KP_DBFY_Conn connection: it closes the recordset if open and
' reopens it with its own query, so each call discards whatever a previous call or caller had open
' in it. Each returns the first row's first column as text, or an empty string when no row comes
' back or the value is null, and credit values go through KPCurrencyFormat first.
Partial Public Class PrintFuntions


#Region "Party Group"
    ''' <summary>
    ''' Finds the voucher's party as TRAN1.V1 and returns the NAME of that party's parent group.
    ''' TMPSRNO gives the same signature as the account functions but is never used here, so every
    ''' line of one voucher gets the same answer.
    ''' </summary>
    Public Function Party_Group(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Group = ""
        Dim Qry As String
        ' Three-level lookup: VCHCODE selects TRAN1 rows, their V1 codes select party masters, and
        ' those masters' PARENTGRP codes select the group rows whose NAME is read. Each hop uses
        ' IN, so several TRAN1 rows for one voucher can yield several group names; only the first
        ' is returned, and no ORDER BY fixes which one.
        Qry = " SELECT NAME FROM MASTER1 WHERE CODE IN ( SELECT PARENTGRP FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ")) "
        ' State 1 is the ADO open state. The shared recordset must be closed before Open or ADO
        ' raises an error, and closing it here discards any rows a caller was still reading from
        ' KP_DBFY_Rs.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The voucher code is a Long, so it goes into the SQL as a plain integer; a code of 1045
        ' yields VCHCODE=1045.
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Group = ""
        ' When no row matches, the result stays at the empty string set above.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null NAME also returns an empty string, so callers cannot tell a missing group
            ' from a group with no name.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Party_Group = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
#End Region

#Region "Account Group"
    ''' <summary>
    ''' Group name for one account line: TMPSRNO picks the TRAN2 row and only rows with trantype 0
    ''' count, so different lines of one voucher can resolve to different groups.
    ''' </summary>
    Public Function Account_Group(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Group = ""
        Dim Qry As String
        ' Same hop as Party_Group but starting from TRAN2.mastercode1; with VCHCODE 1045 and srno
        ' 2, only the trantype 0 row numbered 2 of that voucher supplies the master code.
        Qry = " SELECT NAME FROM MASTER1 WHERE CODE IN ( SELECT PARENTGRP FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Account_Group = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Account_Group = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
#End Region


#Region "Party Group Alias"
    ''' <summary>
    ''' Same path as Party_Group but reads the group's ALIAS column instead of NAME; a group with a
    ''' name but a null alias returns an empty string.
    ''' </summary>
    Public Function Party_Group_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Group_Alias = ""
        Dim Qry As String
        Qry = " SELECT ALIAS FROM MASTER1 WHERE CODE IN ( SELECT PARENTGRP FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Group_Alias = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Party_Group_Alias = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
#End Region

#Region "Account Group Alias"
    ''' <summary>
    ''' Account-line counterpart of Party_Group_Alias, filtered by trantype 0, srno and VCHCODE
    ''' exactly like Account_Group.
    ''' </summary>
    Public Function Account_Group_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Group_Alias = ""
        Dim Qry As String
        Qry = " SELECT ALIAS FROM MASTER1 WHERE CODE IN ( SELECT PARENTGRP FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Account_Group_Alias = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Account_Group_Alias = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

#End Region


#Region "Party Address Line 1 to 5"
    ''' <summary>
    ''' Reads column t2 of the voucher's party master directly, with no group hop. In this region
    ''' t2, t3, t4 and t5 feed Party_Add_Line1 to Party_Add_Line4 in that order.
    ''' </summary>
    Public Function Party_Add_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Add_Line1 = ""
        Dim Qry As String
        Qry = "SELECT t2 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Add_Line1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Party_Add_Line1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function


    ''' <summary>
    ''' Column t3 of the party master, read the same way as t2 in Party_Add_Line1.
    ''' </summary>
    Public Function Party_Add_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Add_Line2 = ""
        Dim Qry As String
        Qry = "SELECT t3 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Add_Line2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Party_Add_Line2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    'padding 2 line 
    Public Function Party_Add_2Line_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Add_2Line_Line1 = ""
        Dim Qry As String
        ' Fetches t2 and t3 together so two address columns print as one line;
        ' Party_Add_2Line_Line2 joins t4 and t5 the same way.
        Qry = "SELECT t2,t3 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Add_2Line_Line1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Only t2 is checked for null, so a null t2 leaves the result empty even when t3
                ' has text. With t2 = "A" and t3 = "B" the result is "A B", with a single space
                ' between.
                Party_Add_2Line_Line1 = KP_DBFY_Rs.Fields(0).Value & " " & KP_DBFY_Rs.Fields(1).Value    '2 line address 3 address 
            End If
        End If
    End Function

    Public Function Party_Add_2Line_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Add_2Line_Line2 = ""
        Dim Qry As String
        ' Second half of the joined address: t4 and t5 with one space between, under the same rule
        ' that a null t4 yields an empty string.
        Qry = "SELECT t4,t5 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Add_2Line_Line2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Party_Add_2Line_Line2 = KP_DBFY_Rs.Fields(0).Value & " " & KP_DBFY_Rs.Fields(1).Value '4 line address 5 line address 
            End If
        End If
    End Function

    'padding 2 line
    Public Function Party_Add_Line3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Add_Line3 = ""
        Dim Qry As String
        ' Reads t4, the same column Party_Add_2Line_Line2 starts from, so printing both the
        ' single-line and the joined functions on one layout repeats that text.
        Qry = "SELECT t4 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Add_Line3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Party_Add_Line3 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    Public Function Party_Add_Line4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Add_Line4 = ""
        Dim Qry As String
        ' Column t5, the last address column read for a party.
        Qry = "SELECT t5 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Add_Line4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Party_Add_Line4 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

#End Region

#Region "Account Address Line 1 to 5"
    Public Function Account_Add_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Add_Line1 = ""
        Dim Qry As String
        ' srno comes after VCHCODE here, unlike the group queries; the order of conditions in the
        ' WHERE clause does not change which row matches.
        Qry = "SELECT t2 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and  VCHCODE=" & TMPVCHCODE & " and srno=" & TMPSRNO & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Account_Add_Line1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Account_Add_Line1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    Public Function Account_Add_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Add_Line2 = ""
        Dim Qry As String
        Qry = "SELECT t3 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and VCHCODE=" & TMPVCHCODE & " and srno=" & TMPSRNO & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Account_Add_Line2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Account_Add_Line2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Column t4 of the account master; accounts have no joined two-line variant.
    ''' </summary>
    Public Function Account_Add_Line3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Add_Line3 = ""
        Dim Qry As String
        Qry = "SELECT t4 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and  VCHCODE=" & TMPVCHCODE & " and srno=" & TMPSRNO & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Account_Add_Line3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Account_Add_Line3 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Column t5 of the account master, the last account address line.
    ''' </summary>
    Public Function Account_Add_Line4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Add_Line4 = ""
        Dim Qry As String
        Qry = "SELECT t5 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and VCHCODE=" & TMPVCHCODE & " and srno=" & TMPSRNO & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Account_Add_Line4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Account_Add_Line4 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function


#End Region


#Region "Party Credit Days Sale"
    ''' <summary>
    ''' Returns V4 of the party master passed through KPCurrencyFormat with an argument of 2, so the
    ''' credit-days figure comes back as formatted text rather than a bare number.
    ''' </summary>
    Public Function Party_Credit_Days_Sale(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Credit_Days_Sale = ""
        Dim Qry As String
        Qry = "SELECT V4 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Credit_Days_Sale = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The DBNull check runs before formatting, so only non-null values reach
                ' KPCurrencyFormat; a null V4 returns an empty string.
                Party_Credit_Days_Sale = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
    End Function
#End Region
#Region "Account Credit Days Sale"
    ''' <summary>
    ''' Account-line version of the sale credit days: V4 of the master on the trantype 0 TRAN2 line
    ''' numbered TMPSRNO.
    ''' </summary>
    Public Function Account_Credit_Days_Sale(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Credit_Days_Sale = ""
        Dim Qry As String
        Qry = "SELECT V4 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Account_Credit_Days_Sale = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Account_Credit_Days_Sale = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
    End Function
#End Region

#Region "Party Credit Days Purchase"
    ''' <summary>
    ''' Purchase credit days come from V3, where the sale figure comes from V4; otherwise this
    ''' matches Party_Credit_Days_Sale.
    ''' </summary>
    Public Function Party_Credit_Days_Purchase(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Credit_Days_Purchase = ""
        Dim Qry As String
        Qry = "SELECT V3 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Credit_Days_Purchase = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Party_Credit_Days_Purchase = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
    End Function
#End Region
#Region "Account Credit Days Purchase"
    ''' <summary>
    ''' V3 of the account line's master, formatted the same way as the other credit values.
    ''' </summary>
    Public Function Account_Credit_Days_Purchase(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Credit_Days_Purchase = ""
        Dim Qry As String
        Qry = "SELECT V3 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Account_Credit_Days_Purchase = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Account_Credit_Days_Purchase = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
    End Function
#End Region


#Region "Party Credit Limit"
    ''' <summary>
    ''' Credit limit is V24 of the party master, formatted through KPCurrencyFormat like the
    ''' credit-day values.
    ''' </summary>
    Public Function Party_Credit_Limit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Credit_Limit = ""
        Dim Qry As String
        Qry = "SELECT V24 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Credit_Limit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Party_Credit_Limit = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
    End Function
#End Region
#Region "Account Credit Limit"
    ''' <summary>
    ''' V24 for the account line selected by trantype 0, srno and VCHCODE.
    ''' </summary>
    Public Function Account_Credit_Limit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Credit_Limit = ""
        Dim Qry As String
        Qry = "SELECT V24 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Account_Credit_Limit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Account_Credit_Limit = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
    End Function
#End Region

#Region "Party City"
    ''' <summary>
    ''' Returns the NAME of the MASTER1 row whose code is stored in the party master's V18. It has
    ''' the same two-hop shape as Party_Group but goes through V18 rather than PARENTGRP.
    ''' </summary>
    Public Function Party_City(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_City = ""
        Dim Qry As String
        Qry = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V18 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_City = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' A party with no V18 code, or one pointing at no MASTER1 row, gives an empty
                ' string.
                Party_City = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
#End Region
End Class
