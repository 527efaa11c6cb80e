' Builds the printable text for a finished-goods job line, and the original purchase date of a
' return voucher, by running one small query for each value. Every function takes a voucher code
' and a serial number, reads the first column of the first row through the shared recordset
' KP_DBFY_Rs on KP_DBFY_Conn, and turns it into a string, or returns an empty string when no row
' matches. Job fields come from trackfinishgoods, names come from master1 codes, and price and
' quantity parameters come from FGParameterDetails. All functions reuse one recordset, so each
' call closes the result of the one before it, and callers must take each returned string before
' they make the next call.
Imports ADODB
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the OrginalPurVchDate column of the Tran1 row as day, month and four-digit year
    ''' joined by hyphens. The row is selected by voucher code alone.
    ''' </summary>
    Public Function Org_Vch_Date_Sale_Purc_Return(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        Dim TmpOrgVchDate As String = ""
        Dim TmpOrgInvNo As String = ""

        SqlStr = "select OrginalPurVchDate from Tran1  where vchcode=" & TMPVCHCODE & " "

        ' Every lookup in this class shares this recordset. ADO will not open a recordset that is
        ' already open, so it is closed first. Any result a caller still held in KP_DBFY_Rs is
        ' gone after this line.
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' This assignment is overridden by the explicit Return below, so the value actually
        ' returned is TmpOrgVchDate, which starts as an empty string.
        Org_Vch_Date_Sale_Purc_Return = ""

        ' Only the row at the cursor's starting position is read. If several Tran1 rows share the
        ' voucher code, the rest are ignored, and with no ORDER BY the row that comes first is up
        ' to the database.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A NULL date leaves the result as an empty string instead of reaching Format. Most
            ' other lookups in this class do not check for DBNull.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Capital MM in the pattern means month. Lower-case mm would print minutes, so the
                ' letter case must stay as it is.
                TmpOrgVchDate = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
        Return TmpOrgVchDate
    End Function

    ''' <summary>
    ''' Returns JobId from the trackfinishgoods row selected by serial number and voucher code
    ''' together. If several rows match, only the first one read is used.
    ''' </summary>
    Public Function FG_Job_Id(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Job_Id = ""

        SqlStr = "select JobId from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        ' A keyset cursor makes RecordCount report the number of matching rows, so the test below
        ' tells no match apart from a match. The other job lookups open the recordset the same
        ' way.
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' The field value goes straight into the String result through Visual Basic's implicit
        ' conversion, so a numeric JobId comes back as its text form.
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Job_Id = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' DueDated uses the same day-month-year pattern as the original voucher date, so both dates
    ''' print alike.
    ''' </summary>
    Public Function FG_Due_Dated(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Due_Dated = ""

        SqlStr = "select DueDated from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Due_Dated = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
    End Function

    ''' <summary>
    ''' Finds the party name in two steps inside one query. The inner select gets PartyCode from the
    ''' job line, and the outer select looks that code up in master1. If the code has no master1
    ''' row, the result stays empty.
    ''' </summary>
    Public Function FG_Party_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Party_Name = ""

        SqlStr = "select name from master1 where code in (select PartyCode from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ")"

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Party_Name = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Follows ItemCode from the job line to master1 and returns its name. The alias and print-name
    ''' lookups below read other columns of that same master1 row.
    ''' </summary>
    Public Function FG_Item_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Item_Name = ""

        SqlStr = "select name from master1 where code in (select ItemCode from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ")"

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Item_Name = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Same path as the item name, but reads the Alias column of the item's master1 row.
    ''' </summary>
    Public Function FG_Item_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Item_Alias = ""

        SqlStr = "select Alias from master1 where code in (select ItemCode from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ")"

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Item_Alias = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Same path again, returning the PrintName column, which may differ from both Name and Alias.
    ''' </summary>
    Public Function FG_Item_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Item_Print_Name = ""

        SqlStr = "select PrintName from master1 where code in (select ItemCode from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ")"

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Item_Print_Name = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Walks up two levels. For example, if the job line's ItemCode is 501 and master1 row 501 has
    ''' parentgrp 20, the name of master1 row 20 is returned. The m1 alias keeps the outer master1
    ''' apart from the inner one.
    ''' </summary>
    Public Function FG_Item_Group_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Item_Group_Name = ""

        SqlStr = "select m1.name from master1 as m1 where m1.code in " & _
            " (select parentgrp from master1 where code in (select ItemCode from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & "))"

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Item_Group_Name = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' ProcessCode is looked up in the same master1 table as parties, items and groups, and its
    ''' Name column is returned.
    ''' </summary>
    Public Function FG_Process_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Process_Name = ""

        SqlStr = "select Name from master1 where code in (select ProcessCode from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ")"

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Process_Name = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Column v1 is converted with CDbl and then passed to KPMainQtyFormat. v2 and v3 below follow
    ''' the same path with the alternate and sub quantity formatters.
    ''' </summary>
    Public Function FG_Item_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Item_Main_Qty = ""

        SqlStr = "select v1 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' CDbl turns whatever numeric type the provider returns into a Double before formatting,
        ' so all three quantity formatters get the same type.
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Item_Main_Qty = KPMainQtyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value))
    End Function

    ''' <summary>
    ''' Column v2 goes through KPAltQtyFormat in place of the main-quantity formatter.
    ''' </summary>
    Public Function FG_Item_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Item_Alt_Qty = ""

        SqlStr = "select v2 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Item_Alt_Qty = KPAltQtyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value))
    End Function

    ''' <summary>
    ''' Column v3 goes through KPSubQtyFormat, completing the three quantities kept on the job line.
    ''' </summary>
    Public Function FG_Item_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Item_Sub_Qty = ""

        SqlStr = "select v3 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Item_Sub_Qty = KPSubQtyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value))
    End Function

    ''' <summary>
    ''' Unlike v1 to v3, column v4 is read as a master1 code, so it prints as a unit name and not as
    ''' a number.
    ''' </summary>
    Public Function FG_Item_Main_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Item_Main_Unit = ""

        SqlStr = " select Name from master1 where code in (select v4 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ")"

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Item_Main_Unit = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Column v5 is resolved through master1 the same way as v4, giving the alternate unit name.
    ''' </summary>
    Public Function FG_Item_Alt_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Item_Alt_Unit = ""

        SqlStr = " select Name from master1 where code in (select v5 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ")"

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Item_Alt_Unit = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Column v6 is resolved through master1 the same way, giving the sub unit name.
    ''' </summary>
    Public Function FG_Item_Sub_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Item_Sub_Unit = ""

        SqlStr = " select Name from master1 where code in (select v6 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ")"

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Item_Sub_Unit = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' LotNo is returned exactly as stored on the job line, with no formatting or master1 lookup.
    ''' </summary>
    Public Function FG_LotNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_LotNo = ""

        SqlStr = "select LotNo from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_LotNo = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' TrackID is read straight from the job line, just like the lot number.
    ''' </summary>
    Public Function FG_Tracking_ID(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Tracking_ID = ""

        SqlStr = "select TrackID from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Tracking_ID = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Parameter lookups use a different key. The caller's serial number becomes itemsrno and srno
    ''' is fixed at 1, so only the first parameter row of each item line is read. For example,
    ''' arguments 1001 and 3 produce the filter vchcode=1001 and srno=1 and itemsrno=3.
    ''' </summary>
    Public Function FG_Param_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Param_Main_Qty = ""

        SqlStr = " select mainqty from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' Uses the same main-quantity formatter as FG_Item_Main_Qty, so parameter quantities and
        ' job quantities print in the same style.
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Param_Main_Qty = KPMainQtyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value))
    End Function

    ''' <summary>
    ''' Reads AltQty from the same first parameter row and formats it like the job line's alternate
    ''' quantity.
    ''' </summary>
    Public Function FG_Param_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Param_Alt_Qty = ""

        SqlStr = " select AltQty from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Param_Alt_Qty = KPAltQtyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value))
    End Function

    ''' <summary>
    ''' Reads SubQty from the same first parameter row and formats it like the job line's sub
    ''' quantity.
    ''' </summary>
    Public Function FG_Param_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Param_Sub_Qty = ""

        SqlStr = " select SubQty from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Param_Sub_Qty = KPSubQtyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value))
    End Function

    ''' <summary>
    ''' MRP and the three sale prices below all go through NumToWords.KPCurrencyFormat with a second
    ''' argument of 2. If that argument is changed here, it must be changed in all four functions,
    ''' or the prices will print differently from one another.
    ''' </summary>
    Public Function FG_Param_MRP(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Param_MRP = ""

        SqlStr = " select MRP from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Param_MRP = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
    End Function

    ''' <summary>
    ''' SalePrice1 comes from the same first parameter row as MRP and is formatted the same way.
    ''' </summary>
    Public Function FG_Param_SalePrice1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Param_SalePrice1 = ""

        SqlStr = " select SalePrice1 from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Param_SalePrice1 = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
    End Function

    ''' <summary>
    ''' SalePrice2 follows the same parameter-row key and currency formatting as SalePrice1.
    ''' </summary>
    Public Function FG_Param_SalePrice2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Param_SalePrice2 = ""

        SqlStr = " select SalePrice2 from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Param_SalePrice2 = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
    End Function

    ''' <summary>
    ''' SalePrice3 follows the same parameter-row key and currency formatting as the other prices.
    ''' </summary>
    Public Function FG_Param_SalePrice3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Param_SalePrice3 = ""

        SqlStr = " select SalePrice3 from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then FG_Param_SalePrice3 = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
    End Function

    ''' <summary>
    ''' Narration is free text, so it is returned without any formatter.
    ''' </summary>
    Public Function FG_Param_Narration(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, RsTmp1 As ADODB.Recordset
        FG_Param_Narration = ""

        SqlStr = " select Narration from FGParameterDetails where vchcode=" & TMPVCHCODE & " and srno=1 and itemsrno=" & TMPSRNO & ""

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' AndAlso evaluates the DBNull test only when a row exists, so an empty result set never
        ' reads Fields(0). A stored null leaves the result as an empty string.
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then FG_Param_Narration = KP_DBFY_Rs.Fields(0).Value
    End Function

End Class
