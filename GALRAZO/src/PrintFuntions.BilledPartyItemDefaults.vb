' Looks up billed-party details and item master defaults for printing a voucher, each method
' running one SQL query through the shared KP_DBFY_Rs recordset on KP_DBFY_Conn and returning the
' first field of the first row as a string. The billed-party methods read billsettlement by
' voucher code, in two cases resolving a state code to a master1 row. The item methods resolve the
' line's item through TRAN2 and then follow a master1 column to another master1 row. Since every
' method closes and reopens the same recordset, each call discards the previous call's result, so
' read a value before calling the next method.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the master1 name of the state recorded in billsettlement for the voucher, or an
    ''' empty string when no row matches or the name is null.
    ''' </summary>
    Public Function Billed_Party_State(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Billed_Party_State = ""
        Dim TMPSTR As String
        ' The voucher code is a Long, so it is concatenated straight into the SQL text as a
        ' number.
        TMPSTR = "select name from master1 where code in (SELECT statename FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ")"

        ' A State of 1 means the recordset is still open from an earlier call, and it has to be
        ' closed before it can be opened again with a new query.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Billed_Party_State = ""

        ' Only the first row is read; if the subquery matches several master1 rows, the rest are
        ' ignored.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Billed_Party_State = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' Uses the same state lookup as Billed_Party_State but returns column v2 of the state's
    ''' master1 row, padded to at least two characters when it is below 10.
    ''' </summary>
    Public Function Billed_Party_State_code(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Billed_Party_State_code = ""

        Dim TMPSTR As String
        TMPSTR = "select v2 from master1 where code in (SELECT statename FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ")"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Billed_Party_State_code = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' CDbl makes this a numeric test, so v2 must convert to a number or the call
                ' throws. For example, 7 becomes "07" and 27 stays "27".
                If CDbl(KP_DBFY_Rs.Fields(0).Value) < 10 Then
                    Billed_Party_State_code = "0" & KP_DBFY_Rs.Fields(0).Value
                Else
                    Billed_Party_State_code = KP_DBFY_Rs.Fields(0).Value
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Reads the mobile number straight from billsettlement for the voucher, with no master1
    ''' lookup. An empty string means there is no row or the value is null.
    ''' </summary>
    Public Function Billed_Party_MobileNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Billed_Party_MobileNo = ""

        Dim TMPSTR As String
        TMPSTR = "SELECT mobileno FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Billed_Party_MobileNo = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Billed_Party_MobileNo = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function

    ''' <summary>
    ''' Works the same way as Billed_Party_MobileNo, reading the emailid column instead.
    ''' </summary>
    Public Function Billed_Party_Email_ID(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Billed_Party_Email_ID = ""

        Dim TMPSTR As String
        TMPSTR = "SELECT emailid FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Billed_Party_Email_ID = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Billed_Party_Email_ID = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' Works the same way as Billed_Party_MobileNo, reading the itpan column.
    ''' </summary>
    Public Function Billed_Party_ITPAN(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Billed_Party_ITPAN = ""

        Dim TMPSTR As String
        TMPSTR = "SELECT itpan FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Billed_Party_ITPAN = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Billed_Party_ITPAN = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' The column read here is named gsttin in billsettlement.
    ''' </summary>
    Public Function Billed_Party_GSTIN(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Billed_Party_GSTIN = ""

        Dim TMPSTR As String
        TMPSTR = "SELECT gsttin FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Billed_Party_GSTIN = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Billed_Party_GSTIN = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' Works the same way as Billed_Party_MobileNo, reading the aadharno column.
    ''' </summary>
    Public Function Billed_Party_Aadhar(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Billed_Party_Aadhar = ""
        Dim TMPSTR As String
        TMPSTR = "SELECT aadharno FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Billed_Party_Aadhar = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Billed_Party_Aadhar = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    Public Function Item_Min_Level(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Min_Level = "PENDING ****************"
    End Function
    Public Function Item_Max_Level(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Max_Level = "PENDING ****************"
    End Function
    Public Function Item_Re_Order_Level(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Re_Order_Level = "PENDING ****************"
    End Function
    ''' <summary>
    ''' Returns the name of the master1 row that the item's V45 column points to. The item is either
    ''' the voucher line's item or, when TMPSRNO is negative, the master code passed in TMPVCHCODE.
    ''' </summary>
    Public Function Item_Type(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Type = ""
        Dim TMPSTR, TMPSTRFILTER As String
        ' This is a two-step lookup: TRAN2 rows with TRANTYPE=1 at this SRNO and VCHCODE give
        ' MASTERCODE1 (the item), that item's V45 gives a code, and that code's NAME is returned.
        TMPSTRFILTER = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V45 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ))"

        ' A negative TMPSRNO changes what TMPVCHCODE means: it is then an item master code, not a
        ' voucher code. For example, TMPSRNO = -1 with TMPVCHCODE = 500 reads V45 of master 500
        ' and skips TRAN2.
        If TMPSRNO < 0 Then
            TMPSTRFILTER = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V45 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & ")  "
        End If

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTRFILTER, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_Type = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Type = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' Works like Item_Type, but follows the item's V34 column.
    ''' </summary>
    Public Function Item_Sales_Account(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Sales_Account = ""
        Dim TMPSTR, TMPSTRFILTER As String

        ' The alias m1 only names the inner master1 reference and does not change the result
        ' compared with the unaliased queries in the other methods.
        TMPSTRFILTER = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT m1.V34 FROM MASTER1 as m1 WHERE m1.CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & "))"

        If TMPSRNO < 0 Then
            TMPSTRFILTER = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V34 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & ")  "
        End If

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTRFILTER, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_Sales_Account = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Sales_Account = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' Works like Item_Type, but follows the item's V35 column.
    ''' </summary>
    Public Function Item_Purchase_Account(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Purchase_Account = ""
        Dim TMPSTR, TMPSTRFILTER As String

        TMPSTRFILTER = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V35 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ))"

        If TMPSRNO < 0 Then
            TMPSTRFILTER = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V35 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & ")  "
        End If

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTRFILTER, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_Purchase_Account = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Purchase_Account = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' Works like Item_Type, but follows the item's V37 column.
    ''' </summary>
    Public Function Item_Default_Vendor(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Default_Vendor = ""
        Dim TMPSTR, TMPSTRFILTER As String

        TMPSTRFILTER = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V37 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ))"

        If TMPSRNO < 0 Then
            TMPSTRFILTER = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V37 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & ")  "
        End If

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTRFILTER, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_Default_Vendor = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Default_Vendor = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' V36 is read by this method and the next two, so all three resolve the same master1 row and
    ''' differ only in returning NAME, PRINTNAME or ALIAS.
    ''' </summary>
    Public Function Item_Default_Location_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Default_Location_Name = ""
        Dim TMPSTR, TMPSTRFILTER As String

        TMPSTRFILTER = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V36 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ))"

        If TMPSRNO < 0 Then
            TMPSTRFILTER = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V36 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & ")  "
        End If


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTRFILTER, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_Default_Location_Name = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Default_Location_Name = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' Same V36 lookup as Item_Default_Location_Name, but returns the PRINTNAME column of the
    ''' resolved row.
    ''' </summary>
    Public Function Item_Default_Location_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Default_Location_Print_Name = ""
        Dim TMPSTR, TMPSTRFILTER As String

        TMPSTRFILTER = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT V36 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ))"

        If TMPSRNO < 0 Then
            TMPSTRFILTER = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT V36 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & ")  "
        End If

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTRFILTER, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_Default_Location_Print_Name = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Default_Location_Print_Name = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' Same V36 lookup as Item_Default_Location_Name, but returns the ALIAS column of the resolved
    ''' row.
    ''' </summary>
    Public Function Item_Default_Location_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Default_Location_Alias = ""
        Dim TMPSTR, TMPSTRFILTER As String

        TMPSTRFILTER = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT V36 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ))"

        If TMPSRNO < 0 Then
            TMPSTRFILTER = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT V36 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & ")  "
        End If

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTRFILTER, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_Default_Location_Alias = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Item_Default_Location_Alias = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    Public Function Item_Stock_Val_Method(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Stock_Val_Method = "PENDING ****************"
    End Function
    Public Function Item_Notes(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Notes = "PENDING ****************"
    End Function
    Public Function Item_Image(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Image = "PENDING ****************"
    End Function

    ''' <summary>
    ''' Joins t1, t2 and t3 of one multivchotherinfo row into a single slash-separated string. The
    ''' row is chosen by item line (TMPSRNO), voucher and the row's own srno (TMPSR1, default 1).
    ''' </summary>
    Public Function Item_Add_Field_In_Line(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPSR1 As Long = 1) As String
        Item_Add_Field_In_Line = ""
        Dim TMPSTR As String
        Dim TMPSTR1 As String = ""
        Dim TMPSTR2 As String = ""
        Dim TMPSTR3 As String = ""

        Dim TMPSTR4 As String = ""

        ' Because srno is fixed to TMPSR1, the ORDER BY only matters if several rows share that
        ' srno, and even then only the first is used.
        TMPSTR = "select t1,t2,t3 from multivchotherinfo where itemsrno=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & " and srno=" & TMPSR1 & " order by srno"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_Add_Field_In_Line = ""

        ' The recordset is not looped over; only the row at the current position after opening
        ' contributes.
        If KP_DBFY_Rs.RecordCount > 0 Then

            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPSTR1 = KP_DBFY_Rs.Fields(0).Value
            End If

            ' Each of t2 and t3 brings its own leading slash, so a null field is dropped along
            ' with its separator. For example, t1 null, t2 "B", t3 "C" gives "/B/C".
            If Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then
                TMPSTR2 = "/" & KP_DBFY_Rs.Fields(1).Value
            End If

            If Not IsDBNull(KP_DBFY_Rs.Fields(2).Value) Then
                TMPSTR3 = "/" & KP_DBFY_Rs.Fields(2).Value
            End If

            ' A trailing comma is always added here, and the Left call below removes it again.
            TMPSTR4 = TMPSTR4 & "" & TMPSTR1 & "" & TMPSTR2 & "" & TMPSTR3 & ","


        End If

        ' If no row is found, TMPSTR4 stays empty and the result is an empty string. If all three
        ' fields are null, TMPSTR4 is just ",", and stripping the comma also gives an empty
        ' string.
        If Len(TMPSTR4) > 0 Then
            Item_Add_Field_In_Line = Left(TMPSTR4, Len(TMPSTR4) - 1)
        End If


    End Function
    ''' <summary>
    ''' Reads the same multivchotherinfo row as Item_Add_Field_In_Line but joins the three fields
    ''' with " , ", for example "A , B , C".
    ''' </summary>
    Public Function Item_Add_Field_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPSR1 As Long = 1) As String
        Item_Add_Field_Continue = ""
        Dim TMPSTR As String

        TMPSTR = "select t1,t2,t3 from multivchotherinfo where itemsrno=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & " and srno=" & TMPSR1 & " order by srno"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_Add_Field_Continue = ""

        ' The result depends only on t1: when t1 is null the result is an empty string, even if t2
        ' or t3 have values. t2 and t3 are added without their own null checks.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Item_Add_Field_Continue = KP_DBFY_Rs.Fields(0).Value & " , " & KP_DBFY_Rs.Fields(1).Value & " , " & KP_DBFY_Rs.Fields(2).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns just t1 of the chosen multivchotherinfo row, or an empty string when there is no row
    ''' or t1 is null.
    ''' </summary>
    Public Function Item_Add_Field_Continue_1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPSR1 As Long = 1) As String
        Item_Add_Field_Continue_1 = ""
        Dim TMPSTR As String

        TMPSTR = "select t1 from multivchotherinfo where itemsrno=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & " and srno=" & TMPSR1 & " order by srno"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_Add_Field_Continue_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Item_Add_Field_Continue_1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns just t2 of the chosen row. The query selects only that column, so it is read as
    ''' Fields(0).
    ''' </summary>
    Public Function Item_Add_Field_Continue_2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPSR1 As Long = 1) As String
        Item_Add_Field_Continue_2 = ""
        Dim TMPSTR As String

        TMPSTR = "select t2 from multivchotherinfo where itemsrno=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & " and srno=" & TMPSR1 & " order by srno"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_Add_Field_Continue_2 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Item_Add_Field_Continue_2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If


    End Function


End Class
